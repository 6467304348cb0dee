/*
 * Holds thirteen double arrays of sampled values. Each starts zero-filled with INTERVALS slots.
 * None is a data member, so the data contract serializer writes none of them.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraGraphicAnalysisOutput
    {
        /// <summary>
        /// Every initial array gets 51 slots. The setters accept an array of any length, so only
        /// the initial arrays are sure to have 51.
        /// </summary>
        public const int INTERVALS = 51;

        /// <summary>
        /// Presumably pairs index by index with the other arrays; nothing here enforces that their
        /// lengths match.
        /// </summary>
        public double[] Xi_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Di_Total_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Di_Construction_AtIntervals { get; set; } = new double[INTERVALS];

       
        public double[] Di_PC_COMPOSITE_CONSTRUCTION_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Di_Imposed_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Di_Dead_AtIntervals { get; set; } = new double[INTERVALS];

       
        public double[] Di_BeamPropRemoval_AtIntervals { get; set; } = new double[INTERVALS];

       
        public double[] Di_Wind_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Di_Snow_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Di_DeckPropRemoval_AtIntervals { get; set; } = new double[INTERVALS];

        
        public double[] Mi_O_ULS_Intervals { get; set; } = new double[INTERVALS];

        
        public double[] Vi_O_ULS_G_Intervals { get; set; } = new double[INTERVALS];

        
        public double[] Pi_O_ULS_G_Intervals { get; set; } = new double[INTERVALS];
    }
}
