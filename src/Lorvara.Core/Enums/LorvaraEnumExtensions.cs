namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Groups of section types, for tests with a mask such as (t &amp; UC) == t.
    /// </summary>
    public static class LorvaraCrossSectionTypeGroup
    {
        public const LorvaraCrossSectionType UC = LorvaraCrossSectionType.UC;
    }

    /// <summary>
    /// Questions the callers ask of section and opening types.
    /// </summary>
    public static class LorvaraEnumExtensions
    {
        /// <summary>
        /// A universal beam, advance or not.
        /// </summary>
        public static bool IsUB(this LorvaraCrossSectionType type)
        {
            return type != LorvaraCrossSectionType.General && (type & ~LorvaraCrossSectionType.UB) == 0;
        }

        /// <summary>
        /// A universal column, advance or not.
        /// </summary>
        public static bool IsUC(this LorvaraCrossSectionType type)
        {
            return type != LorvaraCrossSectionType.General && (type & ~LorvaraCrossSectionType.UC) == 0;
        }

        public static bool IsAdvanceUKBOnly(this LorvaraCrossSectionType type)
        {
            return type == LorvaraCrossSectionType.AdvanceUKB;
        }

        public static bool IsAdvanceUKCOnly(this LorvaraCrossSectionType type)
        {
            return type == LorvaraCrossSectionType.AdvanceUKC;
        }

        public static bool IsNonAdvanceUBOnly(this LorvaraCrossSectionType type)
        {
            return type == LorvaraCrossSectionType.NonAdvanceUB;
        }

        public static bool IsNonAdvanceUCOnly(this LorvaraCrossSectionType type)
        {
            return type == LorvaraCrossSectionType.NonAdvanceUC;
        }

        /// <summary>
        /// A circular or an elongated opening, whose edges are rounded.
        /// </summary>
        public static bool IsCorE(this LorvaraWebOpeningType type)
        {
            return type == LorvaraWebOpeningType.Circular || type == LorvaraWebOpeningType.Elongated2 || type == LorvaraWebOpeningType.Elongated3
                || type == LorvaraWebOpeningType.Elongated3CellToothed;
        }
    }
}
