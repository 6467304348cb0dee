/*
 * Represents the case of no slab, adding nothing to the slab base except reporting the NoSlab slab
 * type.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Base;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraNoSlab : LorvaraSlabBase
    {
        public override Core.Enums.LorvaraSlabType SlabType
        {
            get { return Core.Enums.LorvaraSlabType.NoSlab; }
        }
    }
}
