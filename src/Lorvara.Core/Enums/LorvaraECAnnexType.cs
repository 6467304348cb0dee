/*
 * National annex choices UK 0, Ireland 1 and Netherlands 2 carry labels; Annex_Advance adds 3
 * without a label.
 */
namespace Lorvara.Core.Enums
{
    using System.Web;

    using Lorvara.Core.Utility;

    public enum LorvaraECAnnexType
    {
        [LorvaraEnumStringValue("UK")]
        UK = 0, 
        [LorvaraEnumStringValue("Ireland")]
        Ireland = 1, 
        [LorvaraEnumStringValue("Netherlands")]
        Netherlands = 2
        , Netherland = Netherlands, UnitedKingdom = UK, Annex_Advance = 3
    }
}
