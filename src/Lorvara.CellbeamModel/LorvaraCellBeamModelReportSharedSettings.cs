/*
 * Holds the report options for a cell beam model: a reporting level, a flag marking the settings
 * as shared, and a switch for each graphic and diagram to include. Every setter compares the new
 * value with the stored one and does nothing if they are equal. Otherwise it builds change event
 * args holding the property name string, the old and new values and a true flag, stores the value,
 * then calls OnChanged, so listeners see the field already updated. The graphic and shear
 * connector switches start true, and the four diagram switches start false.
 */
using System.Linq.Expressions;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData
{
    public class LorvaraCellBeamModelReportSharedSettings : LorvaraObjectBase
    {
        /// <summary>
        /// Moderate is the level used until a caller sets ReportOption.
        /// </summary>
        private LorvaraCellBeamReportingOptions m_ReportOption = LorvaraCellBeamReportingOptions.Moderate;

        /// <summary>
        /// The name string is derived from a lambda naming the property rather than from a literal,
        /// and it is passed in the change event args.
        /// </summary>
        public static readonly string __IsSharedSettings = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSharedSettings>(s => s.IsSharedSettings);
        public bool IsSharedSettings
        {
            get { return m_IsSharedSettings; }
            set
            {
                if (m_IsSharedSettings != value)
                {
                    // The args are built before the field is updated, so they capture the previous
                    // value as the old value.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IsSharedSettings, m_IsSharedSettings, value, true);
                    
                        m_IsSharedSettings = value;
                        OnChanged(this, arg);
                }
            }
        }

        public static readonly string __ReportOption = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSharedSettings>(s => s.ReportOption);
        /// <summary>
        /// Any LorvaraCellBeamReportingOptions value is accepted; no range check is made before it
        /// is stored.
        /// </summary>
        public LorvaraCellBeamReportingOptions ReportOption
        {
            get { return m_ReportOption; }
            set
            {
                if (m_ReportOption != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __ReportOption, m_ReportOption, value, true);

                    m_ReportOption = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// Backing field for IsSharedSettings, declared after its property; it starts false, so
        /// settings are not marked shared until a caller sets the flag.
        /// </summary>
        private bool m_IsSharedSettings;

        /// <summary>
        /// This flag, the GA and CrossSec graphic flags and the shear connector flag all start
        /// true, so a new object includes all four until they are turned off.
        /// </summary>
        private bool m_IncludeBeamElevationGraphic = true;
        public static readonly string __IncludeBeamElevationGraphic = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSharedSettings>(s => s.IncludeBeamElevationGraphic);
        public bool IncludeBeamElevationGraphic
        {
            get { return m_IncludeBeamElevationGraphic; }
            set
            {
                if (m_IncludeBeamElevationGraphic != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeBeamElevationGraphic, m_IncludeBeamElevationGraphic, value, true);

                    m_IncludeBeamElevationGraphic = value;
                    OnChanged(this, arg);
                }
            }
        }

        private bool m_IncludeGAGraphic = true;
        public static readonly string __IncludeGAGraphic = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSharedSettings>(s => s.IncludeGAGraphic);
        public bool IncludeGAGraphic
        {
            get { return m_IncludeGAGraphic; }
            set
            {
                if (m_IncludeGAGraphic != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeGAGraphic, m_IncludeGAGraphic, value, true);

                    m_IncludeGAGraphic = value;
                    OnChanged(this, arg);
                }
            }
        }

        private bool m_IncludeCrossSecGraphic = true;
        public static readonly string __IncludeCrossSecGraphic = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSharedSettings>(s => s.IncludeCrossSecGraphic);
        public bool IncludeCrossSecGraphic
        {
            get { return m_IncludeCrossSecGraphic; }
            set
            {
                if (m_IncludeCrossSecGraphic != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeCrossSecGraphic, m_IncludeCrossSecGraphic, value, true);

                    m_IncludeCrossSecGraphic = value;
                    OnChanged(this, arg);
                }
            }
        }

        private bool m_IncludeShearConnectorArrangement = true;
        public static readonly string __IncludeShearConnectorArrangement = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSharedSettings>(s => s.IncludeShearConnectorArrangement);
        public bool IncludeShearConnectorArrangement
        {
            get { return m_IncludeShearConnectorArrangement; }
            set
            {
                if (m_IncludeShearConnectorArrangement != value)
                {
                    // The old value here is read through the property getter, which returns the
                    // same field, so the args carry the same old value as in the other setters.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeShearConnectorArrangement, IncludeShearConnectorArrangement, value, true);

                    m_IncludeShearConnectorArrangement = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// The diagram flags below default to false, so diagrams are left out until enabled.
        /// </summary>
        private bool m_IncludeBendingDiagram;
        /// <summary>
        /// These name fields are resolved against LorvaraCellBeamModelReportSettings, not this
        /// class, and are paired with properties by their declared names.
        /// </summary>
        public static readonly string __IncludeAxialDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeAxialDiagram);
        public bool IncludeBendingDiagram
        {
            get { return m_IncludeBendingDiagram; }
            set
            {
                if (m_IncludeBendingDiagram != value)
                {
                    // __IncludeBendingDiagram is declared further down, but as a static readonly
                    // field it is initialized before any instance setter can run, so the name is
                    // already set here.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeBendingDiagram, m_IncludeBendingDiagram, value, true);

                    m_IncludeBendingDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
        private bool m_IncludeShearDiagram;
        public static readonly string __IncludeBendingDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeBendingDiagram);
        public bool IncludeShearDiagram
        {
            get { return m_IncludeShearDiagram; }
            set
            {
                if (m_IncludeShearDiagram != value)
                {
                    // __IncludeShearDiagram is likewise declared below this property and is
                    // already initialized when this setter runs.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeShearDiagram, m_IncludeShearDiagram, value, true);

                    m_IncludeShearDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
        private bool m_IncludeAxialDiagram;
        public static readonly string __IncludeShearDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeShearDiagram);
        public bool IncludeAxialDiagram
        {
            get { return m_IncludeAxialDiagram; }
            set
            {
                if (m_IncludeAxialDiagram != value)
                {
                    // The name field used here, __IncludeAxialDiagram, is the one declared above
                    // IncludeBendingDiagram.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeAxialDiagram, m_IncludeAxialDiagram, value, true);

                    m_IncludeAxialDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
        private bool m_IncludeDefDiagram;
        /// <summary>
        /// Of the four diagram flags, this is the only one whose name field sits directly beside
        /// its own property.
        /// </summary>
        public static readonly string __IncludeDefDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeDefDiagram);
        public bool IncludeDefDiagram
        {
            get { return m_IncludeDefDiagram; }
            set
            {
                if (m_IncludeDefDiagram != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeDefDiagram, m_IncludeDefDiagram, value, true);

                    m_IncludeDefDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
    }
}
