/*
 * Load case contract exposing its loads as an array from GetLoads.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;

    public interface ILorvaraLoadCaseBase : ILorvaraObjectBase
    {
        ILorvaraLoadBase[] GetLoads();
    }
}
