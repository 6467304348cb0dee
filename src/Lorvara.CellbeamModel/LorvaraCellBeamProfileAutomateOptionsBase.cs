/*
 * Abstract base holding the settings for automating a cellular beam profile: an on/off status, a
 * choice of how depth, diameter and pitch are each automated, and the three matching numeric
 * values. Every setter follows one pattern: an equal value is ignored; otherwise a change event
 * carrying the property name, old value and new value is created, the field is updated and
 * OnChanged is raised. Derived option classes repeat this pattern for their own properties, so all
 * of them share one change-notification path. The property names carried by events come from
 * static fields computed once from lambdas.
 */
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;
using System.Xml.Serialization;



namespace Lorvara.CellbeamModel.ModelData
{
    [LorvaraObjectVersion("1.0")]
    public abstract class LorvaraCellBeamProfileAutomateOptionsBase: LorvaraObjectBase
    {
        /// <summary>
        /// Automation is off until it is switched on; the three option fields start at their type's
        /// default.
        /// </summary>
        bool m_AutomatedStatus = false;
        LorvaraCellBeamAutomateOptions m_AutomatedDepthOption;
        LorvaraCellBeamAutomateOptions m_AutomatedDiameterOption;
        LorvaraCellBeamAutomateOptions m_AutomatedPitchOption;
        /// <summary>
        /// Numeric values start at zero until set.
        /// </summary>
        double m_CellPitch;
        double m_Depth;
        double m_Diameter;

        public bool AutomatedStatus
        {
            get { return m_AutomatedStatus; }
            set
            {
                // Because equal values are skipped, repeated assignments of the same value raise
                // no event.
                if (m_AutomatedStatus != value)
                {
                    // Created before the assignment so the old value is still available.
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __AutomatedStatus, (object)m_AutomatedStatus, (object)value);
                    m_AutomatedStatus = value;

                    // Handlers run after the field is updated, so reading the property inside them
                    // returns the new value.
                    OnChanged(this, changeEvet);

                }
            }
        }

        public LorvaraCellBeamAutomateOptions AutomatedDiameterOption
        {
            get { return m_AutomatedDiameterOption; }
            set
            {
                // The comparison uses the equality of LorvaraCellBeamAutomateOptions, so an event
                // fires only when that type reports a different value.
                if (m_AutomatedDiameterOption != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __AutomatedDiameterOption, (object)m_AutomatedDiameterOption, (object)value);
                    m_AutomatedDiameterOption = value;

                    OnChanged(this, changeEvet);

                }
            }
        }

        public LorvaraCellBeamAutomateOptions AutomatedDepthOption
        {
            get { return m_AutomatedDepthOption; }
            set
            {
                if (m_AutomatedDepthOption != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __AutomatedDepthOption, (object)m_AutomatedDepthOption, (object)value);
                    m_AutomatedDepthOption = value;

                    OnChanged(this, changeEvet);

                }
            }
        }

        public LorvaraCellBeamAutomateOptions AutomatedPitchOption
        {
            get { return m_AutomatedPitchOption; }
            set
            {
                if (m_AutomatedPitchOption != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __AutomatedPitchOption, (object)m_AutomatedPitchOption, (object)value);
                    m_AutomatedPitchOption = value;

                    OnChanged(this, changeEvet);

                }
            }
        }

        public 
        double Diameter
        {
            get { return m_Diameter; }
            set
            {
                // NaN never compares equal, so assigning it raises an event every time; 0.0 and
                // -0.0 compare equal, so switching between them raises none.
                if (m_Diameter != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __Diameter, (object)m_Diameter, (object)value);
                    m_Diameter = value;

                    OnChanged(this, changeEvet);

                }

            }
        }

        public double Depth
        {
            get { return m_Depth; }
            set
            {
                // Same equality rule as Diameter: an unchanged depth raises no event.
                if (m_Depth != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __Depth, (object)m_Depth, (object)value);
                    m_Depth = value;

                    OnChanged(this, changeEvet);

                }
            }
        }

        public double CellPitch
        {
            get { return m_CellPitch; }
            set
            {
                // The comparison is exact, so pitches that differ only in their last bits still
                // count as changes.
                if (m_CellPitch != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __CellPitch, (object)m_CellPitch, (object)value);
                    m_CellPitch = value;

                    OnChanged(this, changeEvet);

                }
            }
        }



        /// <summary>
        /// Names are taken from LorvaraCellBeamProfileAutomateOptions rather than from this class;
        /// they match only while that type exposes these properties under the same names.
        /// </summary>
        public static readonly string __AutomatedStatus = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProfileAutomateOptions>(s => s.AutomatedStatus);


        /// <summary>
        /// Like the field above, each name is computed once when this type initialises and then
        /// reused by every setter call.
        /// </summary>
        public static readonly string __AutomatedDiameterOption = Core.Utility.LorvaraReflectProUtil.GetProName <LorvaraCellBeamProfileAutomateOptions>(s => s.AutomatedDiameterOption);


        public static readonly string __AutomatedDepthOption = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProfileAutomateOptions>(s => s.AutomatedDepthOption);


        public static readonly string __AutomatedPitchOption = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProfileAutomateOptions>(s => s.AutomatedPitchOption);

        /// <summary>
        /// Names of the numeric properties, used as the key of the change events raised by the
        /// three numeric setters.
        /// </summary>
        public static readonly string __Diameter = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProfileAutomateOptions>(s => s.Diameter);
        public static readonly string __Depth = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProfileAutomateOptions>(s => s.Depth);
        public static readonly string __CellPitch = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamProfileAutomateOptions>(s => s.CellPitch);

    }
}
