/*
 * Distributed load given by two values and two locations, extending ILorvaraLoadBase.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;
    using Lorvara.Core.Enums;

    public interface ILorvaraDistributedLoad : ILorvaraLoadBase
    {
        double Value1 { get; set; }
        double Value2 { get; set; }
        double Location2 { get; set; }
        double Location1 { get; set; }
    }
}
