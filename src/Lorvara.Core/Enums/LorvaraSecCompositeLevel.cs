/*
 * Composite level: Full 0, Partial 1, None 2, UnKwon -1.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraSecCompositeLevel
    {
        Full = 0, Partial = 1, None = 2, UnKwon = -1
    }
}
