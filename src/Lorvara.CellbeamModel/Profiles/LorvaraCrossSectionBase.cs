/*
 * Holds the shared data of a steel cross-section: its material, section type flags, table index
 * and mass. Each setter raises a change event through OnChanged, and only when the new value
 * differs from the stored one. The static dummy instance lets LorvaraReflect.of turn lambdas on
 * its properties into the name strings kept in the __ fields. Those strings are then passed to
 * LorvaraChangeEventArgs as the changed property's name. The Is... helpers and SelectSpecificType
 * interpret the SectionType flags.
 */
using System;
using System.Xml.Serialization;

using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Math;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    public class LorvaraCrossSectionBase : LorvaraObjectBase, ILorvaraCrossSection
    {
        public LorvaraCrossSectionBase()
        {
        }

		protected double? m_Mass;
		protected LorvaraCrossSectionType m_SteelCrossSectionType;
        static LorvaraCrossSectionBase dummy = new LorvaraCrossSectionBase();
		public static readonly string __Mass = LorvaraReflect.of<double>(() => dummy.Mass);
        public virtual double Mass
		{
			get
			{
				return 0;
			}
			set
			{
				if (m_Mass != value)
				{
					// The event args are built before the field is assigned so that they carry the
					// old value alongside the new one; assigning an equal value raises no event.
					LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(GetType(), __Mass, m_Mass, value);
					m_Mass = value;
					OnChanged(this, e);
				}
			}
		}
		/// <summary>
		/// A new instance starts at -1 until a table index is assigned.
		/// </summary>
		protected int m_TableIndex = -1;
        /// <summary>
        /// Each helper forwards to an extension method on the SectionType flags, so the answer
        /// follows whatever flags are currently set.
        /// </summary>
        public bool IsUB()
        {
            return SectionType.IsUB();
        }
        public bool IsNonAdvanceUBOnly()
        {
            return SectionType.IsNonAdvanceUBOnly();
        }
        public bool IsAdvanceUKBOnly()
        {
            return SectionType.IsAdvanceUKBOnly();
        }
        public bool IsUC()
        {
            return SectionType.IsUC();
        }
        public bool IsNonAdvanceUCOnly()
        {
            return SectionType.IsNonAdvanceUCOnly();
        }
        public bool IsAdvanceUKCOnly()
        {
            return SectionType.IsAdvanceUKCOnly();
        }

        public static LorvaraCrossSectionType SelectSpecificType(LorvaraCrossSectionType SectionType)
        {
            if (LorvaraCrossSectionType.I == (SectionType & LorvaraCrossSectionType.I))
            {
                return LorvaraCrossSectionType.I; // priority;
            }
            else if (LorvaraCrossSectionType.H == (SectionType & LorvaraCrossSectionType.H))
            {
                return LorvaraCrossSectionType.H;
            }
            else if (LorvaraCrossSectionType.CHS == (SectionType & LorvaraCrossSectionType.CHS))
            {
                return LorvaraCrossSectionType.CHS;
            }
            else if (LorvaraCrossSectionType.SHS == (SectionType & LorvaraCrossSectionType.SHS))
            {
                return LorvaraCrossSectionType.SHS;
            }
            return SectionType;
        }

        protected ILorvaraMaterial m_Material;
		protected Double? m_ShearArea;
        public static readonly string __Material = LorvaraReflect.of<ILorvaraMaterial>(() => dummy.Material);
        public ILorvaraMaterial Material
		{
			get
			{
				return this.m_Material;
			}

			set
			{
				if (this.m_Material != value)
				{
					LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(GetType(), __Material, this.m_Material, value);
					this.m_Material = value;
					this.OnChanged(this, e); 
				}
			}
		}
public static readonly string __SectionType = LorvaraReflect.of<LorvaraCrossSectionType>(() => dummy.SectionType);
        public LorvaraCrossSectionType SectionType
		{
			get
			{
				return this.m_SteelCrossSectionType;
			}
			set
			{
				if (this.m_SteelCrossSectionType != value)
				{
					LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(GetType(), __SectionType, this.m_SteelCrossSectionType, value);
					this.m_SteelCrossSectionType = value;
					this.OnChanged(this, e);
				}
			}
		}
public static readonly string __TableIndex = LorvaraReflect.of<int>(() => dummy.TableIndex);
        public int TableIndex { 
			get { 
				return m_TableIndex;
			} 
			set { 
				if (m_TableIndex != value)
				{
					LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(GetType(), __TableIndex, m_TableIndex, value);
					m_TableIndex = value;
					OnChanged(this, e);
				}
			} }

    }
}
