/*
 * An abstract solid concrete slab that only a subclass can create; it adds nothing to
 * LorvaraConcreteSlabBase except its SlabType override.
 */
using System.Security.Permissions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    public abstract class LorvaraConcreteSolidSlab : LorvaraConcreteSlabBase
    {
        #region constructor

        /// <summary>
        /// protected constructor to avoid general instantiation of class
        /// </summary>
        protected LorvaraConcreteSolidSlab()
            : base()
        {
        }
        #endregion //constructor

        #region ILorvaraAnalyticalObject members

        public override LorvaraSlabType SlabType
        {
            // Returns the same SolidConcreteSlab value as the base class.
            get { return LorvaraSlabType.SolidConcreteSlab; }
        }

        #endregion // ILorvaraAnalyticalObject members

    }
}
