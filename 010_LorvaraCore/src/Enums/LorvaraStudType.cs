namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Shear connector type. There is no member with value 0, so default(LorvaraStudType) matches
    /// no named member.
    /// </summary>
    public enum LorvaraStudType
    {
        Unkwon = -1,
        [LorvaraEnumStringValue("Through Deck Welded")]
        Nelson = 1,
        [LorvaraEnumStringValue("Hilti")]
        HVB = 2, 
        [LorvaraEnumStringValue("Pre-Welded")]
        PreWelded = 3
        , Standard = Nelson, Welded = Nelson, HRC = PreWelded, Timber = 4
    }
}
