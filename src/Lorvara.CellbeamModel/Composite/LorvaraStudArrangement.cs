/*
 * Holds the data for one stud arrangement: type, diameter, height, cost, ultimate tensile
 * strength, and three arrays of zone lengths, spacings and counts per trough or group. Each setter
 * compares the new value with the stored one, and only when they differ does it build change
 * arguments with the old and new values, store the value, and then call OnChanged, so listeners
 * run after the field is updated. The static name fields at the end give those arguments their
 * property keys. Helper members map standard stud types to fixed heights and derive a nominal
 * welded height. CopyData copies every field to another instance and clones the arrays.
 */
using System;
using System.Collections.Generic;
using Lorvara.Core.Enums;
using Lorvara.Core.Base;
using System.Linq.Expressions;
using Lorvara.Core.Utility;
using Lorvara.Core;
using Lorvara.Core.Math;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    public class LorvaraStudArrangement : LorvaraObjectBase
    {
        private double m_Cost;
        private double m_Diameter;
        private double m_Height;
        private double[] m_NumberInTroughOrGroup;
        private double[] m_Spacings;
        private double m_UltimateTensileStrength;

        private double[] m_ZoneLengths;

        /// <summary>
        /// Starts as Unknown, and WeldedStudNominalHeight throws for it until Type is set to
        /// CustomWelded or Hilti.
        /// </summary>
        private LorvaraStudType m_Type = LorvaraStudType.Unknown;

        public LorvaraStudType Type
        {
            get { return m_Type; }
            set
            {
                if (m_Type != value)
                {
                    // The arguments are built before the assignment so they still hold the old
                    // value; assigning the current value again raises nothing.
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Type, m_Type, value);
                    m_Type = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double Diameter
        {
            get { return m_Diameter; }
            set
            {
                // The comparison is exact, so even a tiny floating-point difference counts as a
                // change and raises an event.
                if (m_Diameter != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Diameter, m_Diameter, value);
                    m_Diameter = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double Cost
        {
            get { return m_Cost; }
            set
            {
                if (m_Cost != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Cost, m_Cost, value);
                    m_Cost = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double UltimateTensileStrength
        {
            get { return m_UltimateTensileStrength; }
            set
            {
                if (m_UltimateTensileStrength != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __UltimateTensileStrength, m_UltimateTensileStrength, value);
                    m_UltimateTensileStrength = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double[] NumberInTroughOrGroup
        {
            get
            {
                return m_NumberInTroughOrGroup;
            }
            set
            {
                // Arrays go through LorvaraMath.ArraysEqual instead of !=. The setter keeps the
                // caller's array itself, so later edits to its elements change this object and
                // raise no event.
                if (!LorvaraMath.ArraysEqual(m_NumberInTroughOrGroup, value))
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __NumberInTroughOrGroup, m_NumberInTroughOrGroup, value);
                    m_NumberInTroughOrGroup = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double[] ZoneLengths
        {
            get { return m_ZoneLengths; }
            set
            {
                if (!LorvaraMath.ArraysEqual(m_ZoneLengths, value))
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __ZoneLengths, m_ZoneLengths, value);
                    m_ZoneLengths = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double[] Spacings
        {
            get { return m_Spacings; }
            set
            {
                if (!LorvaraMath.ArraysEqual(m_Spacings, value))
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Spacings, m_Spacings, value);
                    m_Spacings = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double Height
        {
            get { return m_Height; }
            set
            {
                if (m_Height != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Height, m_Height, value);
                    m_Height = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// Walks every standard type and returns the first one whose standard height exactly equals
        /// h. Throws NotSupportedException when no height matches, for example when h is
        /// 100.
        /// </summary>
        public LorvaraCellBeamHiltiStudType GetStandardHiltiType(double h)
        {
            foreach (LorvaraCellBeamHiltiStudType item in Enum.GetValues(typeof(LorvaraCellBeamHiltiStudType)))
            {
                // This comparison is exact, so an h of 110.49 will not match the 110.5 type.
                if (GetStandardHiltiHeight(item) == h)
                    return item;
            }
            // The loop ends here only when every enum value has a height and none equals h. An
            // enum value with no height would make the inner call throw first.
            throw new NotSupportedException();
        }

        public double GetStandardHiltiHeight(LorvaraCellBeamHiltiStudType type)
        {
            // Zero marks "no match", so any type outside the six listed ends in the throw below.
            // For example, HVM gives 80, and HDG gives 110.5, the only non-whole height.
            double h = 0;
            if (type == LorvaraCellBeamHiltiStudType.HVB)
                h = 50;
            if (type == LorvaraCellBeamHiltiStudType.HVM)
                h = 80;
            if (type == LorvaraCellBeamHiltiStudType.HVL)
                h = 95;
            if (type == LorvaraCellBeamHiltiStudType.HDG)
                h = 110.5;
            if (type == LorvaraCellBeamHiltiStudType.HDM)
                h = 125;
            if (type == LorvaraCellBeamHiltiStudType.HDLSnoopy)
                h = 141;

            if (h == 0)
                throw new NotSupportedException();

            return h;
        }

        public double WeldedStudNominalHeight
        {
            get
            {
                // CustomWelded adds 5 to Height, so a Height of 95 gives 100. Hilti returns Height
                // unchanged. Unknown and every other type throw.
                if (Type == LorvaraStudType.CustomWelded)
                    return Height + 5;
                else if (Type == LorvaraStudType.Hilti)
                    return Height;
                else
                    throw new NotSupportedException();
            }
        }

        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            // Base data is copied first. The casts with as yield null when NewObj is not a
            // LorvaraStudArrangement, so NewObj must be one for the assignments below to work.
            // Fields are written directly, which bypasses the setters, so copying raises no change
            // events.
            base.CopyData(NewObj, mapDict);
            (NewObj as LorvaraStudArrangement).m_Diameter = m_Diameter;
            (NewObj as LorvaraStudArrangement).m_Height = m_Height;
            (NewObj as LorvaraStudArrangement).m_Cost = m_Cost;
            (NewObj as LorvaraStudArrangement).m_Type = m_Type;
            (NewObj as LorvaraStudArrangement).m_Spacings = (double[])m_Spacings?.Clone();
            (NewObj as LorvaraStudArrangement).m_ZoneLengths = (double[])m_ZoneLengths?.Clone();
            (NewObj as LorvaraStudArrangement).m_NumberInTroughOrGroup = (double[])m_NumberInTroughOrGroup?.Clone();
            (NewObj as LorvaraStudArrangement).m_UltimateTensileStrength = m_UltimateTensileStrength;
            return (NewObj as LorvaraStudArrangement);
        }

        /// <summary>
        /// Each name is taken from a lambda over the property, so renaming the property changes the
        /// key used in its setter's change arguments as well.
        /// </summary>
        public readonly static string __Type = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.Type);
        public readonly static string __Diameter = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.Diameter);
        public readonly static string __Cost = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.Cost);
        public readonly static string __UltimateTensileStrength = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.UltimateTensileStrength);
        public readonly static string __NumberInTroughOrGroup = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.NumberInTroughOrGroup);
        public readonly static string __ZoneLengths = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.ZoneLengths);
        public readonly static string __Height = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.Height);
        public readonly static string __Spacings = LorvaraReflectProUtil.GetProName<LorvaraStudArrangement>(s => s.Spacings);
    }
}
