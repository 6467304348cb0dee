/*
 * Extends the shared profile automation options with three FENVAVIA-only settings: interface
 * construction, a studded flag and a clearance. Each setter does nothing when the value is
 * unchanged; otherwise it builds a change event with the property name, old value and new value,
 * stores the value, then raises OnChanged. The property-name strings come from lambdas over the
 * properties and are computed once when the type is initialised.
 */
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;
using System.Xml.Serialization;



namespace Lorvara.CellbeamModel.ModelData
{
    [LorvaraObjectVersion("1.0")]
    public class LorvaraCellBeamFENVAVIAProfileAutomateOptions : LorvaraCellBeamProfileAutomateOptionsBase
    {
        LorvaraCellBeamFenvaviaInterfaceConstruction m_FenvaviaInterfaceConstruction;
        bool m_Studded;
        /// <summary>
        /// Starts at zero until a value is set.
        /// </summary>
        double m_Clearance = 0.0;

        public LorvaraCellBeamFenvaviaInterfaceConstruction InterfaceConstruction
        {
            get { return m_FenvaviaInterfaceConstruction; }
            set
            {
                if (m_FenvaviaInterfaceConstruction != value)
                {
                    // The event is built before the assignment so it can still capture the old
                    // value.
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __InterfaceConstruction, (object)m_FenvaviaInterfaceConstruction, (object)value);
                    m_FenvaviaInterfaceConstruction = value;

                    // Raised only after the field holds the new value, so handlers that read the
                    // property see the change.
                    OnChanged(this, changeEvet);

                }
            }
        }

        public double Clearance
        {
            get { return m_Clearance; }
            set
            {
                // Plain double comparison: assigning NaN raises an event every time because NaN
                // never equals itself, while switching between 0.0 and -0.0 raises none.
                if (m_Clearance != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __Clearance, (object)m_Clearance, (object)value);
                    m_Clearance = value;

                    OnChanged(this, changeEvet);

                }

            }
        }

        public bool Studded
        {
            get { return m_Studded; }
            set
            {
                if (m_Studded != value)
                {
                    LorvaraChangeEventArgs changeEvet = new LorvaraCellBeamChangeEventArgs(GetType(), __Studded, (object)m_Studded, (object)value);
                    m_Studded = value;

                    OnChanged(this, changeEvet);

                }
            }
        }


        public new static readonly string __Clearance = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamFENVAVIAProfileAutomateOptions>(s => s.Clearance);
        /// <summary>
        /// Names the inherited AutomatedDepthOption property, looked up through this derived type.
        /// </summary>
        public new static readonly string __AutomatedDepthXOption = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamFENVAVIAProfileAutomateOptions>(s => s.AutomatedDepthOption);
        public static readonly string __InterfaceConstruction = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamFENVAVIAProfileAutomateOptions>(s => s.InterfaceConstruction);
        public static readonly string __Studded = Core.Utility.LorvaraReflectProUtil.GetProName<LorvaraCellBeamFENVAVIAProfileAutomateOptions>(s => s.Studded);

    }
}
