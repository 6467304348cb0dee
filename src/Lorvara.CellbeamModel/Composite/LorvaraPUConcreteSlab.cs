/*
 * Adds precast prestressed unit data to the concrete slab inputs: unit depth, weight per square
 * metre, a standard flag, a catalogue id, and manufacturer and unit names. The class is abstract,
 * so only subclasses such as the hollow-core and solid PU slabs are created. Setters follow the
 * change-notification pattern of the base class, but only PublicId skips unchanged values.
 * OverAllDepth is overridden to add the unit depth to Depth, so anything reading it gets the
 * combined thickness.
 */
namespace Lorvara.CellbeamModel.ModelData.Composite
{
    using System.Security.Permissions;
    using Lorvara.Core;
    using Lorvara.Core.Base;
    using Lorvara.Core.Model;
    using Lorvara.Core.Utility;
    using Lorvara.Core.Enums;


    /// <summary>
    /// Class to define a Pre-tensioned Concrete slab with holes in it for reinforcing
    /// </summary>
    public abstract class LorvaraPUConcreteSlab : LorvaraConcreteSlabBase
    {
        #region Declarations

        /// <summary>
        /// Added to Depth by OverAllDepth; while it stays zero, OverAllDepth equals Depth.
        /// </summary>
        private double m_UnitDepth;
        private double m_UnitWeightPerMeter2; //hollow PU layer weight
        private bool m_Standard; // it probably means standard versus inputted by user
        private int m_PublicId; //PublicID in P_WHOLE_PU table
        private string m_Manufacturer;
        private string m_UnitName;
        #endregion //Declarations

        #region Constructor

        /// <summary>
        /// Creates an prestressed concrete slab.
        /// </summary>
        protected LorvaraPUConcreteSlab()
            : base()
        {
        }
        #endregion //Constructor

        #region Concrete PU Members

        [LorvaraPropertyName(UnitValidationDataKey = "DensityKilogramPerMeter2")]
        public double UnitWeight
        {
            get { return m_UnitWeightPerMeter2; }
            set
            {
                // The property is named UnitWeight, but the value it stores is a per-square-metre
                // weight, matching the DensityKilogramPerMeter2 key.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __UnitWeight, m_UnitWeightPerMeter2, value);
                m_UnitWeightPerMeter2 = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __UnitWeight = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.UnitWeight);

        [LorvaraPropertyName(UnitValidationDataKey = "Flag")]
        public bool Standard
        {
            get { return m_Standard; }
            set
            {
                // There is no guard, so assigning the same flag still raises a change.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Standard, m_Standard, value);
                m_Standard = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __Standard = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.Standard);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double UnitDepth
        {
            get { return m_UnitDepth; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __UnitDepth, m_UnitDepth, value);
                m_UnitDepth = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __UnitDepth = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.UnitDepth);

        [LorvaraPropertyName(UnitValidationDataKey = "Flag")]
        public int PublicId
        {
            get { return m_PublicId; }
            set
            {
                // This is the only PU setter with an equality guard, so selecting the same id
                // again raises no change.
                if (m_PublicId != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __PublicId, m_PublicId, value);
                    m_PublicId = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __PublicId = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.PublicId);

        [LorvaraPropertyName(UnitValidationDataKey = "PlainText")]
        public string Manufacturer
        {
            // Manufacturer and UnitName start as null until set.
            get { return m_Manufacturer; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Manufacturer, m_Manufacturer, value);
                m_Manufacturer = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __Manufacturer = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.Manufacturer);

        [LorvaraPropertyName(UnitValidationDataKey = "PlainText")]
        public string UnitName
        {
            get { return m_UnitName; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __UnitName, m_UnitName, value);
                m_UnitName = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __UnitName = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.UnitName);

        #endregion //Concrete PU members

        #region ILorvaraConcreteSlab members

        public override double OverAllDepth
        {
            // For example, Depth 75 and UnitDepth 150 give 225. GetInsituConcreteWeight still uses
            // Depth alone, so the unit's depth is not counted there.
            get { return Depth + UnitDepth; }
        }

        #endregion ILorvaraConcreteSlab members

    }
}
