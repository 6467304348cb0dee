/*
 * Profile cutting types; only 0 and 1 carry labels, most aliases collapse onto RibbonCut (1), and
 * Standard, User and Single add 2, 3 and 4.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamProfileCuttingType
    {
        [LorvaraEnumStringValue("Non-Standard")]
        NonStandard = 0,
        [LorvaraEnumStringValue("Ribbon Cut")]
        RibbonCut = 1
        , NONE = NonStandard, Manual = NonStandard, User = 3, RIBBON_CUT = RibbonCut
        , Rib = RibbonCut, FromSection = RibbonCut, Standard = 2, SectionOfStandardDepth = RibbonCut
        , PARALLEL_TOPFLANGE = RibbonCut, Single = 4
    }
}
