/*
 * Names the longitudinal shape of a profile, with the values 0 to 18 each held by one distinct
 * shape. The other names are aliases that share a value with SinglePrismatic, DoublePrismatic,
 * SingleTaper, DoubleTaper or Curved. Parsing therefore accepts every spelling, while converting a
 * value back to text may return any name that shares it.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System;
    using System.Web;

    /// <summary>
    /// Longitudinal shape of the profile. Only some members carry a display label; the explicit
    /// values keep stored data stable.
    /// </summary>
    public enum LorvaraCellBeamProfileGeometryType
    {
        [LorvaraEnumStringValue("Single Prismatic")]
        SinglePrismatic = 0,
        DoublePrismatic = 1,
        [LorvaraEnumStringValue("Single Taper")]
        SingleTaper = 2,
        [LorvaraEnumStringValue("Double Taper")]
        DoubleTaper = 3,
        Curved = 4,
        /// <summary>
        /// UnKown is 5, not negative, so it sits among the real shapes, and
        /// default(LorvaraCellBeamProfileGeometryType) is SinglePrismatic rather than UnKown.
        /// </summary>
        UnKown = 5
        , WebOpenings = SinglePrismatic, PRISMATIC = SinglePrismatic, SINGLEPRISMATIC = SinglePrismatic, Prismatic = SinglePrismatic
        , RECTANGULAR = SinglePrismatic, DOUBLEPRISMATIC = DoublePrismatic, WebOpenings_Tapered = SingleTaper, MONO_TAPERED = SingleTaper
        , Single_Tapered = SingleTaper, SingleTapered = SingleTaper, SINGLE_TAPERED = SingleTaper, Tapered = SingleTaper
        , WebOpenings_DoubleTapered = DoubleTaper, DOUBLETAPERED = DoubleTaper, DOUBLY_TAPERED = DoubleTaper, Double_Tapered = DoubleTaper
        , DoubleTapered = DoubleTaper, DOUBLE_TAPERED = DoubleTaper, DTapered = DoubleTaper, WebOpenings_Curved = Curved
        , CURVED = Curved, BI_CURVED = 6, Inverted_Double_Tapered = 7
        , TaperedPastCenter = 8, HotRolled = 9, WeldedSymmetric = 10, WeldedAsymmetric = 11
        , WeldedTee = 12, WeldedAngle = 13, FixedSingleSegmentAngleSection = 14, FixedSingleSegmentBoxSection = 15
        , FixedSingleSegmentColdformedBoxSection = 16, PlateGirderABCTakeOffs = 17, SingleTaperTubular = 18
    }
}
