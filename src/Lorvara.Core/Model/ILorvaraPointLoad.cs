/*
 * Concentrated load: one Value at one Location on top of ILorvaraLoadBase.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;
    using Lorvara.Core.Enums;

    public interface ILorvaraPointLoad : ILorvaraLoadBase
    {
        double Location { get; set; }
        double Value { get; set; }
    }
}
