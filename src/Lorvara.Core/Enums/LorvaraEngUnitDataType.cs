/*
 * Unit data kinds: Old 0, WebPostUnit 1, CrossSectionUnit 2.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraEngUnitDataType
    {
        Old, WebPostUnit, CrossSectionUnit
    }
}
