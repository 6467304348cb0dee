/*
 * Declares a results holder that can be cleared, takes check collection output bags, and returns
 * an untyped object.
 */
using Lorvara.CommonData.Engine;
using Lorvara.CommonData.Output;
using Lorvara.Core.Enums;

namespace Lorvara.Core.Output
{
    public interface ICellBeamModelResults
    {
        void Clear();

        void AddCheckCollectionOutput(LorvaraCheckCollectionOutputBag outputCol);

        object GetBeforeAutoModel();

    }
}
