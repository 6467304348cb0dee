/*
 * Holds one transverse beam's mass, location and side as change-notifying model data. Each setter
 * compares the new value with the stored field. Only when they differ does it build a change
 * record with the old and new values, store the value, then call OnChanged with the property name
 * string from the static fields at the end of the class.
 */
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Bay
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraTransverseBeam : LorvaraObjectBase
    {
        #region 属性

        private double m_Location;
        private double m_Mass;
        private LorvaraBeamSides m_Side;

        public double Location
        {
            get { return m_Location; }
            set
            {
                if (m_Location != value)
                {
                    // The event arguments are built before the field is overwritten so that they
                    // can capture the previous value.
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __Location, m_Location, value);
                    m_Location = value;
                    OnChanged(this, arg);
                }
            }
        }

        public double Mass
        {
            get { return m_Mass; }
            set
            {
                if (m_Mass != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __Mass, m_Mass, value);
                    m_Mass = value;
                    OnChanged(this, arg);
                }
            }
        }

        public LorvaraBeamSides Side
        {
            get { return m_Side; }
            set
            {
                if (m_Side != value)
                {
                    LorvaraChangeEventArgs arg = new LorvaraChangeEventArgs(GetType(), __Side, m_Side, value);
                    m_Side = value;
                    OnChanged(this, arg);
                }
            }
        }

        #endregion

        /// <summary>
        /// Assigning through the setters means a change event fires only for a value that differs
        /// from the field default. Mass 0 and Location 0.0 equal the defaults and raise nothing.
        /// </summary>
        public LorvaraTransverseBeam()
        {
            Mass = 0;
            Location = 0.0;
            Side = LorvaraBeamSides.None;
        }

        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="beamMass"></param>
        /// <param name="location"></param>
        /// <param name="side"></param>
        public LorvaraTransverseBeam(double beamMass, double location, LorvaraBeamSides side)
        {
            // Each argument goes through its setter, so any non-default value raises OnChanged
            // while the object is still being constructed.
            Mass = beamMass;
            Location = location;
            Side = side;
        }

        #region Expression for PropertyName

        /// <summary>
        /// 属性名称表达式, 如果你改了属性名, 记得在这里也改一下。
        /// </summary>
        public static readonly string __Location = LorvaraReflectProUtil.GetProName<LorvaraTransverseBeam>(s => s.Location);
        public static readonly string __Mass = LorvaraReflectProUtil.GetProName<LorvaraTransverseBeam>(s => s.Mass);

        public static readonly string __Side = LorvaraReflectProUtil.GetProName<LorvaraTransverseBeam>(s => s.Side);

        #endregion
    }
}
