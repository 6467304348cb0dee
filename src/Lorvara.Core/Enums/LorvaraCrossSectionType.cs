namespace Lorvara.Core.Enums
{
    using System;
    using System.Web;

    using Lorvara.Core.Utility;

    [Flags]
    public enum LorvaraCrossSectionType
    {
        /// <summary>
        /// General is 0, so HasFlag(General) is true for any value; Custom aliases it.
        /// </summary>
        General = 0,
        [LorvaraEnumStringValue("UB")]
        NonAdvanceUB = 1,
        [LorvaraEnumStringValue("UB – British Steel")]
        AdvanceUKB = 2,
        UB = 3,
        [LorvaraEnumStringValue("UC")]
        NonAdvanceUC = 4,
        [LorvaraEnumStringValue("UC – British Steel")]
        AdvanceUKC = 8,
        UC = 12,
        UBUC = 15,
        [LorvaraEnumStringValue("IPE")]
        IPE = 16,
        [LorvaraEnumStringValue("HE")]
        HE = 32,
        [LorvaraEnumStringValue("HD")]
        HD = 64,
        [LorvaraEnumStringValue("HL")]
        HL = 128,

        [LorvaraEnumStringValue("UC – British Steel")]
        ASTM = 256, 
        /// <summary>
        /// From Joist (512) on, values run in sequence rather than as single bits, so SHSColdFormed
        /// (515) is 512 | 3 and HasFlag(UB) returns true for it.
        /// </summary>
        Joist = 512, 
        RHSColdFormed = 513, 
        RHSHotFinished = 514, 
        SHSColdFormed = 515, 
        SHSHotFinished = 516,
        ParallelFlangeChannels = 517, 
        CHSColdFormed = 518,
        CHSHotFinished = 519,
        /// <summary>
        /// Undefined is -1, which has every bit set, so HasFlag on it is true for any flag.
        /// </summary>
        Undefined = -1
        , WB = UB, WC = UC, WBAutomatic = AdvanceUKB, WBNonAutomatic = NonAdvanceUB
        , WCAutomatic = AdvanceUKC, WCNonAutomatic = NonAdvanceUC, UKB = NonAdvanceUB, UKC = NonAdvanceUC
        , UNIVERSAL_BEAM = UB, Asymmetric = ASTM, Invalid = Undefined, Custom = General
        , I = UB | IPE, H = UC | HE | HD | HL, CHS = CHSColdFormed, SHS = SHSColdFormed
        , RibbonCut = UB, RibbonCut_SinglebeamSingleSided = UB
    }
}
