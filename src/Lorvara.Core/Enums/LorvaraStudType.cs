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
        , Hilti = HVB, Welded = Nelson, Standard = Nelson, CustomWelded = PreWelded
        , Unknown = Unkwon, Invalid = Unkwon, HRC = PreWelded, Timber = 4
        , Halfen = 5
    }
}
