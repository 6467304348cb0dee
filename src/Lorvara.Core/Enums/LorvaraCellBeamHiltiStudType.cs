/*
 * Stud sizes HVB50 to HVB140 are valued 0 to 5 and each carries its display name.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamHiltiStudType
    {
        [LorvaraEnumStringValue("X-HVB 50")]
        HVB50,
        [LorvaraEnumStringValue("X-HVB 80")]
        HVB80,
        [LorvaraEnumStringValue("X-HVB 95")]
        HVB95,
        [LorvaraEnumStringValue("X-HVB 110")]
        HVB110,
        [LorvaraEnumStringValue("X-HVB 125")]
        HVB125,
        [LorvaraEnumStringValue("X-HVB 140")]
        HVB140,
        /// <summary>
        /// The short aliases map one to one onto the six sizes in order, so HVB is 0 and HDLSnoopy
        /// is 5.
        /// </summary>
        HVB = HVB50, HVM = HVB80, HVL = HVB95, HDG = HVB110,
        HDM = HVB125, HDLSnoopy = HVB140,
    }
}
