/*
 * Models a universal, I-shaped steel section whose dimensions are change-notifying properties and
 * whose Mass is derived from them. Each dimension setter raises OnChanged with a property name
 * string, built once at type load from a lambda over a shared dummy instance. Cloning copies the
 * dimension fields, the section type, the table index and a deep copy of the material, passing
 * along the mapping dictionary.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    /// <summary>
    /// Universal Shape.
    /// </summary>
    public class LorvaraUniversalShapeCrossSection : LorvaraCrossSectionBase, ILorvaraUniversalCrossSection
    {
        #region Properties

        /// <summary>
        /// These are nullable, so an unset shear area can be told apart from zero.
        /// </summary>
        protected double? m_BotShearArea;
        protected double? m_TopShearArea;

        protected double mDepthBetweenFillets;
        protected double mDepthOfSection;
        protected double mRadius;
        protected double mThicknessOfFlange;
        protected double mThicknessOfWeb;
        protected double mWidthOfSection;

        #endregion Properties

        #region Expression for PropertyName

        /// <summary>
        /// Declared above the name fields because static initializers run in textual order, so it
        /// is already assigned when their lambdas are built.
        /// </summary>
        private static LorvaraUniversalShapeCrossSection dummy = new LorvaraUniversalShapeCrossSection();
        public static readonly string __DepthBetweenFillets = LorvaraReflect.of<double>(() => dummy.DepthBetweenFillets);
        public static readonly string __Radius = LorvaraReflect.of<double>(() => dummy.Radius);
        public static readonly string __DepthOfSection = LorvaraReflect.of<double>(() => dummy.DepthOfSection);
        public static readonly string __WidthOfSection = LorvaraReflect.of<double>(() => dummy.WidthOfSection);
        public static readonly string __ThicknessOfWeb = LorvaraReflect.of<double>(() => dummy.ThicknessOfWeb);
        public static readonly string __ThicknessOfFlange = LorvaraReflect.of<double>(() => dummy.ThicknessOfFlange);

        #endregion Expression for PropertyName

        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraUniversalShapeCrossSection();
        }

        public override double Mass
        {
            get
            {
                // The area adds two flanges, the web between them and four root fillets. Each
                // fillet is a square of side r less its quarter circle, so the four together come
                // to 4 r squared minus pi r squared. For D 300, B 150, tf 10, tw 6 and r 10, that
                // gives 3000 + 1680 + 85.84 = 4765.84.
                double area = (2 * mWidthOfSection * mThicknessOfFlange) +
                    ((mDepthOfSection - 2 * mThicknessOfFlange) * mThicknessOfWeb) +
                    ((4 - Math.PI) * mRadius * mRadius);
                // The result is written to m_Mass and recomputed on every read, so a dimension
                // change shows up at once, and DepthBetweenFillets plays no part. Changing a
                // dimension raises an event for that dimension only, never for Mass.
                m_Mass=(area * LorvaraConstants.STEELDENSITY) / 1000000;
                return (double)m_Mass;
            }
        }
 
        /// <summary>
        /// All six dimension setters follow one pattern: an exact compare, then event arguments
        /// built with the old value before the field is overwritten, then OnChanged. Setting an
        /// equal value raises nothing.
        /// </summary>
        public double DepthBetweenFillets
        {
            get { return mDepthBetweenFillets; }
            set
            {
                if (mDepthBetweenFillets != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __DepthBetweenFillets, mDepthBetweenFillets, value);
                    mDepthBetweenFillets = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double Radius
        {
            get { return mRadius; }
            set
            {
                if (mRadius != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __Radius, mRadius, value);
                    mRadius = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double DepthOfSection
        {
            get { return mDepthOfSection; }
            set
            {
                if (mDepthOfSection != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __DepthOfSection, mDepthOfSection, value);
                    mDepthOfSection = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double WidthOfSection
        {
            get { return mWidthOfSection; }
            set
            {
                if (mWidthOfSection != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __WidthOfSection, mWidthOfSection, value);
                    mWidthOfSection = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double ThicknessOfWeb
        {
            get { return mThicknessOfWeb; }
            set
            {
                if (mThicknessOfWeb != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __ThicknessOfWeb, mThicknessOfWeb, value);
                    mThicknessOfWeb = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double ThicknessOfFlange
        {
            get { return mThicknessOfFlange; }
            set
            {
                if (mThicknessOfFlange != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __ThicknessOfFlange, mThicknessOfFlange, value);
                    mThicknessOfFlange = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// Fields are copied directly, bypassing the setters, so cloning raises no change events.
        /// </summary>
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            base.CopyData(NewObj, mapDict);
            LorvaraUniversalShapeCrossSection part = (LorvaraUniversalShapeCrossSection)NewObj;
            // m_Mass is not copied, because Mass recomputes it from these fields on each read.
            part.mDepthOfSection = mDepthOfSection;
            part.mWidthOfSection = mWidthOfSection;
            part.mThicknessOfFlange = mThicknessOfFlange;
            part.mThicknessOfWeb = mThicknessOfWeb;
            part.mRadius = mRadius;
            part.mDepthBetweenFillets = mDepthBetweenFillets;

            part.m_SteelCrossSectionType = m_SteelCrossSectionType;
            part.m_TableIndex = m_TableIndex;

            // Without a material, the copy keeps whatever material the new instance already has.
            // With one, the copy gets its own clone, made through the same mapDict used for the
            // rest of the copy.
            if (m_Material != null)
                part.m_Material = (ILorvaraMaterial)((ILorvaraObjectBase)m_Material).Clone(mapDict);
            return part;
        }
    }
}
