/*
 * Holds the concrete material, mesh and precast-unit reinforcement inputs for concrete slabs, on
 * top of the openings collection kept by LorvaraSlabBase. Each setter builds a
 * LorvaraChangeEventArgs with the property name from its static __ field and the old and new
 * values, stores the value, then passes the args to OnChanged. The material and mesh setters skip
 * unchanged values, while the bearing and PCU setters report every assignment. PCUMeshArea is
 * derived from bar diameter and centres when the reinforcement type is Mesh. The weight helpers
 * read ConcreteWetDensity, and opening edits go to LorvaraSlabOpeningImplementation with OnChanged
 * as the notifier.
 */
using System;
using System.Collections.Generic;
using System.Security.Permissions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    /// <summary>
    /// This class represents a slab with it's boundaries and any openings in it.
    /// 
    /// Remarks
    /// A slab is finite portion of a (theoretical) infinite plane flat surface whose thickness is significantly smaller 
    /// than the other two dimensions. 
    /// 
    /// It is assumed that loads on the slab are always perpendicular to the largest of its dimensions.
    /// The origin of the local coordinate system is located at the slab's start point. 
    /// </summary>
    /// <seealso cref="LorvaraAnalyticalBase"/>
    /// <seealso cref="PUSlab"/>
    /// <seealso cref="SolidSlab"/>
    public class LorvaraConcreteSlabBase : LorvaraSlabBase, ILorvaraConcreteSlab
    {
        #region Declarations
        /// <summary>
        /// Starts as an empty string rather than null, so ConcreteGrade reads as empty until set;
        /// the other string fields, m_MeshType and m_PCUMeshArea, start as null.
        /// </summary>
        private string m_ConcreteGrade = string.Empty;
        private double m_AlphaL;
        private double m_AlphaS;
        private double m_ConcreteDryDensity;
        private LorvaraConcreteType m_ConcreteType;
        private double m_ConcreteWetDensity;
        private double m_CubeStrength;
        private double m_CylinderStrength;
        private double m_Depth;
        private double m_MeshArea;
        private double m_Meshpy;
        private string m_MeshType;
        // Property values for Post-tensioned concrete slab
        private bool m_EnPlugType; // Long edge 8 plugs flag
        /// <summary>
        /// The fields from here down back the bearing and PCU reinforcement properties, whose
        /// setters raise a change on every assignment, even when the value is unchanged.
        /// </summary>
        private double m_BearingLength;
        private double m_PCUBarDia;
        private Double m_PCUBarCentres;
        private double m_PCUReinfYield;
        private string m_PCUMeshArea; //for user input
        /// <summary>
        /// Decides how PCUMeshArea is read: Mesh computes the area from bar size and centres, and
        /// any other value returns the stored m_PCUMeshArea string.
        /// </summary>
        private LorvaraPCUReinfType m_PCUReinfType;
        #endregion //Declarations

        #region Constructor

        /// <summary>
        /// Adds nothing to construction; the LorvaraSlabBase constructor creates the openings
        /// collection and connects to its child change events.
        /// </summary>
        public LorvaraConcreteSlabBase()
            : base()
        {
        }
        #endregion //Constructor

        #region ILorvaraConcreteSlab members

        /// <summary>
        /// Gets or sets the concrete grade
        /// </summary>
        /// <value>The concrete grade.</value>       
        [LorvaraPropertyName(UnitValidationDataKey = "ConcreteCube28DayStrength")]
        public string ConcreteGrade
        {
            get { return m_ConcreteGrade; }
            set
            {
                // Strings compare by value here, so assigning an equal string raises no change,
                // while going from empty to null or back does raise one.
                if (m_ConcreteGrade != value)
                {
                    // The args are built before the field is overwritten so that they capture the
                    // previous value; swapping these two lines would report the new value as both
                    // old and new.
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __ConcreteGrade, m_ConcreteGrade, value);
                    m_ConcreteGrade = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        /// <summary>
        /// The name is resolved from the lambda, so renaming ConcreteGrade updates both this key
        /// and the change args without a hard-coded string.
        /// </summary>
        public static readonly string __ConcreteGrade = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.ConcreteGrade);

        /// <summary>
        /// Gets or sets the cube strength.
        /// </summary>
        /// <value>The cube strength.</value>       
        [LorvaraPropertyName(UnitValidationDataKey = "ConcreteCube28DayStrength")]
        public double CubeStrength
        {
            get { return m_CubeStrength; }
            set
            {
                // Exact double comparison: any different value, however small the difference,
                // raises a change, and because NaN never equals itself, assigning NaN raises a
                // change every time.
                if (m_CubeStrength != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __CubeStrength, m_CubeStrength, value);
                    m_CubeStrength = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __CubeStrength = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.CubeStrength);
                
        /// <summary>
        /// Gets or sets the cylinder strength.
        /// </summary>
        /// <value>The cylinder strength.</value>       
        [LorvaraPropertyName(UnitValidationDataKey = "ConcreteCube28DayStrength")]
        public double CylinderStrength
        {
            get { return m_CylinderStrength; }
            set
            {
                if (m_CylinderStrength != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __CylinderStrength, m_CylinderStrength, value);
                    m_CylinderStrength = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __CylinderStrength = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.CylinderStrength);

        /// <summary>
        /// Gets or sets the depth.
        /// </summary>
        /// <value>The depth.</value>       
        [LorvaraPropertyName(UnitValidationDataKey = "Depth")]
        public double Depth
        {
            get { return m_Depth; }
            set
            {
                // Depth feeds both OverAllDepth and the parameterless GetInsituConcreteWeight, so
                // a change here alters both results.
                if (m_Depth != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Depth, m_Depth, value);
                    m_Depth = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __Depth = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.Depth);

        /// <summary>
        /// Virtual so that slab types with a precast unit can add its depth; here it is just Depth,
        /// and LorvaraPUConcreteSlab returns Depth + UnitDepth.
        /// </summary>
        public virtual double OverAllDepth
        {
            get { return Depth; }
        }

        /// <summary>
        /// Gets or sets the concrete wet density.
        /// </summary>
        /// <value>The concrete wet density.</value>       
        [LorvaraPropertyName(UnitValidationDataKey = "DensityKilogramPerMeter3")]
        public double ConcreteWetDensity
        {
            get { return m_ConcreteWetDensity; }
            set
            {
                // Wet density is the only density read by the weight helpers; ConcreteDryDensity
                // is stored and reported but not read anywhere else in this class.
                if (m_ConcreteWetDensity != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __ConcreteWetDensity, m_ConcreteWetDensity, value);
                    m_ConcreteWetDensity = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __ConcreteWetDensity = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.ConcreteWetDensity);

        /// <summary>
        /// Gets or sets the dry density.
        /// </summary>
        /// <value>The dry density.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "DensityKilogramPerMeter3")]
        public double ConcreteDryDensity
        {
            get { return m_ConcreteDryDensity; }
            set
            {
                if (m_ConcreteDryDensity != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __ConcreteDryDensity, m_ConcreteDryDensity, value);
                    m_ConcreteDryDensity = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __ConcreteDryDensity = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.ConcreteDryDensity);
        
        /// <summary>
        /// Gets or sets the alpha s.
        /// </summary>
        /// <value>The alpha s.</value>
        public double AlphaS
        {
            get { return m_AlphaS; }
            set
            {
                if (m_AlphaS != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __AlphaS, m_AlphaS, value);
                    m_AlphaS = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __AlphaS = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.AlphaS);

        /// <summary>
        /// Gets or sets the alpha l.
        /// </summary>
        /// <value>The alpha l.</value>
        public double AlphaL
        {
            get { return m_AlphaL; }
            set
            {
                if (m_AlphaL != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __AlphaL, m_AlphaL, value);
                    m_AlphaL = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __AlphaL = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.AlphaL);

        /// <summary>
        /// Gets or sets the type of the mesh.
        /// </summary>
        /// <value>The type of the mesh.</value>
        public string MeshType
        {
            get { return m_MeshType; }
            set
            {
                // Same value comparison as ConcreteGrade, but this field starts as null, so the
                // first assignment of any non-null string raises a change.
                if (m_MeshType != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __MeshType, m_MeshType, value);
                    m_MeshType = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __MeshType = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.MeshType);

        /// <summary>
        /// Gets or sets the pitch of the mesh.
        /// </summary>
        /// <value>The pitch of the mesh.</value>

        public double Meshpy
        {
            get { return m_Meshpy; }
            set
            {
                if (m_Meshpy != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __Meshpy, m_Meshpy, value);
                    m_Meshpy = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __Meshpy = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.Meshpy);

        /// <summary>
        /// Gets or sets the area of the mesh.
        /// </summary>
        /// <value>The area of the mesh.</value>
        [LorvaraPropertyName(UnitValidationDataKey = "Area")]
        public double MeshArea
        {
            get { return m_MeshArea; }
            set
            {
                if (m_MeshArea != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __MeshArea, m_MeshArea, value);
                    m_MeshArea = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __MeshArea = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.MeshArea);

        /// <summary>
        /// Gets or sets the concrete type.
        /// </summary>
        /// <value>The type of the concrete.</value>
        public LorvaraConcreteType ConcreteType
        {
            get { return m_ConcreteType; }
            set
            {
                if (m_ConcreteType != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __ConcreteType, m_ConcreteType, value);
                    m_ConcreteType = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __ConcreteType = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.ConcreteType);

        /// <summary>
        /// Virtual, so a derived slab may override how the flag is read or stored; this version
        /// uses the same equality guard as the material properties.
        /// </summary>
        public virtual bool EnPlugType
        {
            get { return m_EnPlugType; }
            set
            {
                if (m_EnPlugType != value)
                {
                    LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __EnPlugType, m_EnPlugType, value);
                    m_EnPlugType = value;
                    // Raise the changed delegate
                    OnChanged(this, args);
                }
            }
        }
        public static readonly string __EnPlugType = LorvaraReflectProUtil.GetProName<LorvaraConcreteSlabBase>(s => s.EnPlugType);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double BearingLength
        {
            get { return m_BearingLength; }
            set
            {
                // There is no equality guard, so assigning the current value still calls OnChanged
                // with identical old and new values.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __BearingLength, m_BearingLength, value);
                m_BearingLength = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        /// <summary>
        /// The name is resolved through LorvaraPUConcreteSlab, which inherits this property, rather
        /// than through this class.
        /// </summary>
        public static readonly string __BearingLength = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.BearingLength);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public double PCUBarDia
        {
            get { return m_PCUBarDia; }
            set
            {
                // PCUMeshArea reads this diameter when the type is Mesh, but setting it raises
                // only a PCUBarDia change, not a PCUMeshArea one.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __PCUBarDia, m_PCUBarDia, value);
                m_PCUBarDia = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __PCUBarDia = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.PCUBarDia);

        [LorvaraPropertyName(UnitValidationDataKey = "Length")]
        public Double PCUBarCentres
        {
            get { return m_PCUBarCentres; }
            set
            {
                // Also read by PCUMeshArea as the divisor; a zero here makes that getter return
                // "0".
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __PCUBarCentres, m_PCUBarCentres, value);
                m_PCUBarCentres = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __PCUBarCentres = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.PCUBarCentres);

        [LorvaraPropertyName(UnitValidationDataKey = "Stress")]
        public double PCUReinfYield
        {
            get { return m_PCUReinfYield; }
            set
            {
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __PCUReinfYield, m_PCUReinfYield, value);
                m_PCUReinfYield = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __PCUReinfYield = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.PCUReinfYield);
        
        [LorvaraPropertyName(UnitValidationDataKey = "AreaReinfMesh")]
        public string PCUMeshArea
        {
            get
            {
                // For Mesh reinforcement any stored string is ignored and the area is derived;
                // every other type returns what the setter stored, which is null until first set.
                if (PCUReinfType == LorvaraPCUReinfType.Mesh)
                {
                    double BarDia = this.PCUBarDia;
                    // Zero centres would divide by zero and give an infinite value, so the getter
                    // returns "0" instead.
                    if (PCUBarCentres != 0)
                    {
                        // The area of one bar (pi/4 times the diameter squared) is multiplied by
                        // the number of bars in 1000 units of width (1000 / centres). For example,
                        // diameter 10 at centres 200 gives 78.54 x 1000 / 200, about 392.7.
                        // Invariant culture keeps a dot as the decimal separator whatever the
                        // machine's locale.
                        return (Math.PI / 4 * BarDia * BarDia * 1000 / PCUBarCentres).ToString(System.Globalization.CultureInfo.InvariantCulture);//for barPU
                    }
                    else
                    {
                        return "0";
                    }
                }
                else
                {
                    return this.m_PCUMeshArea;//for ReinfMeshPU
                }
            }
            set
            {
                // The setter always stores the raw string, even for the Mesh type, where the
                // getter never returns it; the args carry the stored field, not the computed
                // value, as the old value.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __PCUMeshArea, m_PCUMeshArea, value);
                m_PCUMeshArea = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __PCUMeshArea = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.PCUMeshArea);

        public LorvaraPCUReinfType PCUReinfType
        {
            get { return m_PCUReinfType; }
            set
            {
                // Changing the type changes what PCUMeshArea returns, but only a PCUReinfType
                // change is raised, not a PCUMeshArea one.
                LorvaraChangeEventArgs args = new LorvaraChangeEventArgs(GetType(), __PCUReinfType, m_PCUReinfType, value);
                m_PCUReinfType = value;
                // Raise the changed delegate
                OnChanged(this, args);
            }
        }
        public static readonly string __PCUReinfType = LorvaraReflectProUtil.GetProName<LorvaraPUConcreteSlab>(s => s.PCUReinfType);

        /// <summary>
        /// Gets the in situ concrete weight.
        /// </summary>
        /// <returns></returns>
        [LorvaraPropertyName(UnitValidationDataKeyReturn = "Load")]
        public virtual double GetInsituConcreteWeight()
        {
            // Converts the wet density from kg/m³ to N/mm³, then multiplies by Depth to give a
            // weight per unit plan area. It uses Depth, not OverAllDepth, so any precast unit
            // depth is left out.
            double kgMMWetDens = LorvaraUnitConverter.kgOverM3ToNOverMM3(ConcreteWetDensity);
            return Depth * kgMMWetDens;
        }

        [LorvaraPropertyName(UnitValidationDataKeyReturn="Load")]
        public double GetInsituConcreteWeight(double depth)
        {
            // Same conversion as the virtual overload, but uses the caller's depth so that another
            // thickness can be weighed; this overload is not virtual.
            double kgMMWetDens = LorvaraUnitConverter.kgOverM3ToNOverMM3(ConcreteWetDensity);
            return depth * kgMMWetDens;
        }

        #endregion //Concrete members

        #region ILorvaraSlab members

        [LorvaraPropertyName(UnitValidationDataKeyReturn = "PlainText")]
        public override LorvaraSlabType SlabType
        {
            // Reports a solid concrete slab; the PU subclasses override this to return their own
            // type.
            get { return LorvaraSlabType.SolidConcreteSlab; }
        }

        protected override List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            // Returns the openings collection, read through the SlabOpenings property, as the only
            // related child, the same child the LorvaraSlabBase override returns.
            return new List<ILorvaraObjectBase>() { SlabOpenings };
        }

        public virtual bool SetSlabOpenings(int openingNo, double[] left, double[] bottom, double[] length, double[] width, LorvaraSlabOpeningSide[] side)
        {
            // Passes openingNo and the five parallel arrays to the helper, along with OnChanged so
            // that the helper can raise changes on this slab. The hollow-core and solid PU slabs
            // override this to throw NotSupportedException.
            return LorvaraSlabOpeningImplementation.SetSlabOpenings(this, OnChanged, openingNo, left, bottom, length, width, side);
        }

        public virtual bool GetSlabOpenings(out int openingNo, out double[] left, out double[] bottom, out double[] length, out double[] width, out LorvaraSlabOpeningSide[] side)
        {
            // Reads the openings back into the out arrays through the same helper, and returns the
            // helper's bool result.
            return LorvaraSlabOpeningImplementation.GetSlabOpenings(this, out openingNo, out left, out bottom, out length, out width, out side);
        }


        #endregion
    }
}
