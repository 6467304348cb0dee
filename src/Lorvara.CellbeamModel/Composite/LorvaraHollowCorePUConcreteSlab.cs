/*
 * Describes a hollow-core precast prestressed slab unit by its unit breadth, cell breadth, depth
 * and pitch, cell edge distance, infill width and end shear resistance, on top of the PU slab
 * inputs it inherits. Every setter records the old and new values in LorvaraChangeEventArgs and
 * calls OnChanged without comparing first, so reassigning the same value still raises a change.
 * Openings are refused: both opening methods throw NotSupportedException, so callers must check
 * SlabType before using them.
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
    /// Class to define a hollow core Pre-tensioned Concrete slab
    /// </summary>
    public class LorvaraHollowCorePUConcreteSlab : LorvaraPUConcreteSlab
    {
        #region Declarations

        /// <summary>
        /// All of these fields stay zero until set, and no setter checks them against one another,
        /// for example CellBreadth against CellPitch or UnitBreadth.
        /// </summary>
        private Double m_UnitBreadth;
        private Double m_CellBreadth;
        private Double m_CellDepth;
        private Double m_CellPitch;
        private Double m_EndShearRes;
        private Double m_CellEdgeDistance; //because there are holes near edge
        private Double m_ConcreteInfillWidth;
        #endregion //Declarations

        #region Constructor

        #endregion //Constructor

        #region ILorvaraAnalyticalObject members

        public override LorvaraSlabType SlabType
        {
            // Reports HollowCoreConcreteSlab so that callers can tell this unit apart from solid
            // PU and in-situ slabs through SlabType.
            get { return LorvaraSlabType.HollowCoreConcreteSlab; }
        }

        #endregion // ILorvaraAnalyticalObject members

        #region Concrete PU Members
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double ConcreteInfillWidth
        {
            get { return m_ConcreteInfillWidth; }
            set
            {
                // Unlike the material setters in LorvaraConcreteSlabBase, there is no equality
                // guard here, so reassigning the same width still raises a change.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __ConcreteInfillWidth, m_ConcreteInfillWidth, value);
                m_ConcreteInfillWidth = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        /// <summary>
        /// Unlike the PU fields in the base classes, this name is resolved through this class
        /// itself; the change args use it as the property key.
        /// </summary>
        public static readonly string __ConcreteInfillWidth = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.ConcreteInfillWidth);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double UnitBreadth
        {
            get { return m_UnitBreadth; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __UnitBreadth, m_UnitBreadth, value);
                m_UnitBreadth = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __UnitBreadth = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.UnitBreadth);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double CellBreadth
        {
            get { return m_CellBreadth; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __CellBreadth, m_CellBreadth, value);
                m_CellBreadth = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __CellBreadth = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.CellBreadth);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double CellDepth
        {
            get { return m_CellDepth; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __CellDepth, m_CellDepth, value);
                m_CellDepth = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __CellDepth = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.CellDepth);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double CellPitch
        {
            get { return m_CellPitch; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __CellPitch, m_CellPitch, value);
                m_CellPitch = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __CellPitch = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.CellPitch);

        /// <summary>
        /// Carries a Stress unit key, unlike the Length keys on the dimension properties around it.
        /// </summary>
        [LorvaraPropertyName(UnitValidationDataKey = "Stress")]
        public Double EndShearRes
        {
            get { return m_EndShearRes; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __EndShearRes, m_EndShearRes, value);
                m_EndShearRes = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __EndShearRes = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.EndShearRes);
        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double CellEdgeDistance
        {
            get { return m_CellEdgeDistance; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __CellEdgeDistance, m_CellEdgeDistance, value);
                m_CellEdgeDistance = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __CellEdgeDistance = LorvaraReflectProUtil.GetProName<LorvaraHollowCorePUConcreteSlab>(s => s.CellEdgeDistance);

        [LorvaraPropertyName(UnitValidationDataKeyReturn="Length")]
        public override bool SetSlabOpenings(int openingNo, double[] left, double[] bottom, double[] length, double[] width, LorvaraSlabOpeningSide[] side)
        {
            // Always throws, whatever the arguments, so nothing is stored and no change is raised;
            // callers must not send openings to a hollow-core slab.
            throw new NotSupportedException();
        }

        [LorvaraPropertyName(UnitValidationDataKeyReturn = "Length")]
        public override bool GetSlabOpenings(out int openingNo, out double[] left, out double[] bottom, out double[] length, out double[] width, out LorvaraSlabOpeningSide[] side)
        {
            // Throws instead of returning an empty set, so a caller never receives the out values
            // and must not treat this slab as having no openings.
            throw new NotSupportedException();
        }
        #endregion //Concrete PU members
    }
}
