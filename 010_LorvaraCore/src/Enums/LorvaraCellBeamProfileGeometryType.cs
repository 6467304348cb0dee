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
        , WebOpenings = SinglePrismatic, WebOpenings_Tapered = SingleTaper, WebOpenings_DoubleTapered = DoubleTaper, WebOpenings_Curved = Curved
    }
}
