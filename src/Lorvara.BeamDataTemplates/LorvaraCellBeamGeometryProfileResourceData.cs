/*
 * Mutable container of profile geometry: opening diameter and spacing, top and bottom tee
 * definitions, cutting type, ring stiffener size and taper settings. Each is a public field, with
 * any defaults applied at construction.
 */
using Lorvara.Core.Enums;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamGeometryProfileResourceData
    {
        public LorvaraCellBeamSingleBeamModelTemplate Template;
        public LorvaraCellBeamProfileGeometryType ProfileGeometryType;
        public double SupportOffset = 0.0;
        public double Diameter;
        public double Spacing;
        public double FirstWebOpeningDistanceToLeftSupport;
        public SteelGrade TopSecGradeType = SteelGrade.S355;
        public SteelGrade BotSecGradeType = SteelGrade.S355;
        public double TopTeeLeftDepth;
        public double TopTeeRightDepth;
        public LorvaraCrossSectionType TopSecType;
        public int TopSecTableIndex;
        /// <summary>
        /// The flange, web and radius dimensions of both tees, and most taper fields below, start
        /// at -1 rather than at a plain double's zero default.
        /// </summary>
        public double TopflangeWidth = -1;
        public double TopflangeThk = -1;
        public double TopwebThk = -1;
        public double Topradius = -1;
        public double BotTeeLeftDepth;
        public double BotTeeRightDepth;
        /// <summary>
        /// Spelled BotSecTyp, unlike TopSecType, so code that reads it must use this spelling.
        /// </summary>
        public LorvaraCrossSectionType BotSecTyp;
        public int BotSecTableIndex;
        public double BotflangeWidth = -1;
        public double BotflangeThk = -1;
        public double BotwebThk = -1;
        public double Botradius = -1;
        public bool UseV7TeeDepthLimit = false;
        public LorvaraCellBeamProfileCuttingType CuttingType = LorvaraCellBeamProfileCuttingType.PARALLEL_TOPFLANGE;

        public double RingStiffThk = 6, RingStiffWidth = 50;
        public double TaperSpacingOverDia = -1;
        public LorvaraCellBeamDoubleTaperedDeepEnd DoubleTaperedDeepEnd = LorvaraCellBeamDoubleTaperedDeepEnd.CST_LEFT;

        public double TaperShallowDepth = -1;

        public int TaperedsecIndex = -1;

        public double TaperDeepDepth = -1;

        public LorvaraCrossSectionType Taperedsectype = LorvaraCrossSectionType.Invalid;
        /// <summary>
        /// Radius is a separate field from Topradius and Botradius and has no initializer, so it
        /// starts at 0.
        /// </summary>
        public double Radius;
    }
}
