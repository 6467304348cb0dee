using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    /// <summary>
    /// Full restraint spacing limit output, inlcude interim inputs
    /// </summary>
    [DataContract(Namespace = "")]
    public class LorvaraFullRestraintSpacingLimitOutputBag
    {
        /// <summary>
        /// Bearng length of Symmetrix cellular beam Bottom Flange
        /// </summary>
        public double BearingWidth { get; set; }

        /// <summary>
        /// Cell spacing
        /// </summary>
        public double cellSpacing { get; set; }

        /// <summary>
        /// Weight of Bottom Flange
        /// </summary>
        public double pcWeight { get; set; }

        /// <summary>
        /// Weight of Bottom Flange
        /// </summary>
        public double twt { get; set; }

        /// <summary>
        /// yield strength of bottom flange
        /// </summary>
        public double pyt { get; set; }

        /// <summary>
        /// Web withd at a point where bottom flang slopes
        /// </summary>
        public double b1 { get; set; }

        /// <summary>
        /// Web height at Hole center
        /// </summary>
        public double b2 { get; set; }

        /// <summary>
        /// Gap distance b/w cellular beams
        /// </summary>
        public double g { get; set; }

        /// <summary>
        /// Spacing of Floor beam attached at Side 1
        /// </summary>
        public double floorSide1Spacing { get; set; }

        /// <summary>
        /// Spacing of Floor beam attached at Side 2
        /// </summary>
        public double floorSide2Spacing { get; set; }

        /// <summary>
        /// Restoring factor
        /// </summary>
        public double MrestoreFac { get; set; }

        /// <summary>
        /// Spacing of Floor beam in cellular beam
        /// </summary>
        public double s0 { get; set; }

        /// <summary>
        /// Design moment caused by bottom flange
        /// </summary>
        public double Med { get; set; }

        /// <summary>
        /// Total Applied Moment
        /// </summary>
        public double MRestoring { get; set; }

        /// <summary>
        /// Slender factor (Lb/rts)^2
        /// </summary>
        public double slenderFac { get; set; }

        /// <summary>
        /// Lb = 5+(alpha)^(1/2)(L-a)/ln(1+(L-a)/a)
        /// </summary>
        public double uneqalSpacingFac { get; set; }

        /// <summary>
        /// Loading Length of bottom flange
        /// </summary>
        public double length { get; set; }

        /// <summary>
        /// Full restrained spacing Limit
        /// </summary>
        public double fullyRestraintSpacingLimit { get; set; }
    }
}
