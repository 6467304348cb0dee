/*
 * A solid precast prestressed slab unit that reports its own SlabType and refuses openings, adding
 * no data to LorvaraPUConcreteSlab.
 */
namespace Lorvara.CellbeamModel.ModelData.Composite
{
    using System;
    using System.Security.Permissions;
    using Lorvara.Core;
    using Lorvara.Core.Base;
    using Lorvara.Core.Enums;
    using Lorvara.Core.Utility;



    /// <summary>
    /// Class to define a solid Pre-tensioned Concrete slab w/o openning
    /// </summary>
    public class LorvaraSolidPUConcreteSlab : LorvaraPUConcreteSlab
    {

        #region constructor

        #endregion //constructor

        #region ILorvaraAnalyticalObject members

        public override LorvaraSlabType SlabType
        {
            // Distinguishes this unit from hollow-core units and from the in-situ
            // SolidConcreteSlab.
            get { return LorvaraSlabType.SolidPUConcreteSlab; }
        }

        [LorvaraPropertyName(UnitValidationDataKeyReturn="Length")]
        public override bool SetSlabOpenings(int openingNo, double[] left, double[] bottom, double[] length, double[] width, LorvaraSlabOpeningSide[] side)
        {
            // Always throws NotSupportedException, so no openings are ever stored, and no change
            // is raised for this slab type.
            throw new NotSupportedException();
        }

        [LorvaraPropertyName(UnitValidationDataKeyReturn = "Length")]
        public override bool GetSlabOpenings(out int openingNo, out double[] left, out double[] bottom, out double[] length, out double[] width, out LorvaraSlabOpeningSide[] side)
        {
            // Throws as well, so the out values never reach a caller.
            throw new NotSupportedException();
        }

        #endregion // ILorvaraAnalyticalObject members

    }
}
