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
        UnKown = 5
        , SINGLEPRISMATIC = SinglePrismatic
        , PRISMATIC = SinglePrismatic
        , DOUBLEPRISMATIC = DoublePrismatic
        , CURVED = Curved
        , Single_Tapered = SingleTaper
        , MONO_TAPERED = SingleTaper
        , DOUBLETAPERED = DoubleTaper
        , Double_Tapered = DoubleTaper
        , DOUBLY_TAPERED = DoubleTaper
        , BI_CURVED = 6
        , Inverted_Double_Tapered = 7
    }
}
