/*
 * Holds one model's reporting choices as change-notifying properties: a report flag, a detail
 * level, four include flags that start true and four diagram flags that start false. Each setter
 * compares the value against its backing field and builds change args from a static name string
 * resolved once from a lambda. It then assigns the field and calls OnChanged, so listeners hear
 * each real change once and nothing on repeated writes. Load-case inclusion is not stored here:
 * its get/set pair reads and writes the flag on the load case and only borrows this object's
 * change event.
 */
using System.Linq.Expressions;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData
{
    /// <summary>
    /// Per-model report settings: whether to report the model, the level of detail, which graphics
    /// and diagrams to include and which load cases appear.
    /// </summary>
    public class LorvaraCellBeamModelReportSettings : LorvaraObjectBase
    {
        /// <summary>
        /// Left at false, so a fresh settings object does not report its model until Report is set.
        /// </summary>
        private bool m_Report;

        /// <summary>
        /// Per-model settings default to the Detailed reporting level.
        /// </summary>
        private LorvaraCellBeamReportingOptions m_ReportOption = LorvaraCellBeamReportingOptions.Detailed;

        /// <summary>
        /// Each name string is computed once when the type is first used, by reading the property
        /// out of the lambda expression. The setters pass it into the change args as the property
        /// name.
        /// </summary>
        public static readonly string __ReportOption = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.ReportOption);
        public static readonly string __ReportModel = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.Report);
        
        /// <summary>
        /// Do a report for this model.
        /// </summary>
        public bool Report
        {
            get { return m_Report; }
            set
            {
                // Setters raise OnChanged only when the value differs, with the old value captured
                // before assignment.
                if (m_Report != value)
                {
                    // Example: with Report false, setting true builds args carrying old false and
                    // new true, then fires once. Setting true again fails the comparison and fires
                    // nothing.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __ReportModel, m_Report, value, true);

                    // The field is assigned before OnChanged, so a handler that reads Report back
                    // inside the event already sees the new value.
                    m_Report = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// The reporting options.
        /// </summary>
        public LorvaraCellBeamReportingOptions ReportOption
        {
            get { return m_ReportOption; }
            set
            {
                if (m_ReportOption != value)
                {
                    // The enum is compared by value, so reassigning the current level, for example
                    // Detailed to Detailed, raises no event.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __ReportOption, m_ReportOption, value, true);

                    m_ReportOption = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// Graphics are included by default; diagrams further down are excluded by default.
        /// </summary>
        private bool m_IncludeBeamElevationGraphic = true;
        /// <summary>
        /// This name is resolved against this class, unlike the GA and cross-section names below.
        /// </summary>
        public static readonly string __IncludeBeamElevationGraphic = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeBeamElevationGraphic);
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

        /// <summary>
        /// Like the beam elevation flag, this starts true, so the GA graphic is included until
        /// switched off.
        /// </summary>
        private bool m_IncludeGAGraphic = true;
        /// <summary>
        /// This name is taken from the shared settings type; the property name is the same, so the
        /// event name matches.
        /// </summary>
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
        /// <summary>
        /// As with the GA name, the property is looked up on the shared settings type, so the event
        /// carries the same name string from either settings class.
        /// </summary>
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
        /// <summary>
        /// Resolved against this class; the shear connector arrangement defaults to included, like
        /// the graphics above it.
        /// </summary>
        public static readonly string __IncludeShearConnectorArrangement = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeShearConnectorArrangement);
        public bool IncludeShearConnectorArrangement
        {
            get { return m_IncludeShearConnectorArrangement; }
            set
            {
                if (m_IncludeShearConnectorArrangement != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeShearConnectorArrangement, m_IncludeShearConnectorArrangement, value, true);

                    m_IncludeShearConnectorArrangement = value;
                    OnChanged(this, arg);
                }
            }
        }

        /// <summary>
        /// Diagram flags default to false.
        /// </summary>
        private bool m_IncludeBendingDiagram;
        /// <summary>
        /// This field holds the axial diagram's name even though it sits beside the bending
        /// property. Each setter uses the name field that matches its own property, not the one
        /// declared next to it.
        /// </summary>
        public static readonly string __IncludeAxialDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeAxialDiagram);
        public bool IncludeBendingDiagram
        {
            get { return m_IncludeBendingDiagram; }
            set
            {
                if (m_IncludeBendingDiagram != value)
                {
                    // Static fields are initialised in textual order, but this name is only read
                    // when the setter runs, so declaring it further down is harmless.
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeBendingDiagram, m_IncludeBendingDiagram, value, true);

                    m_IncludeBendingDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
        private bool m_IncludeShearDiagram;
        /// <summary>
        /// Holds the bending diagram's name, for use by the bending setter above.
        /// </summary>
        public static readonly string __IncludeBendingDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeBendingDiagram);
        public bool IncludeShearDiagram
        {
            get { return m_IncludeShearDiagram; }
            set
            {
                if (m_IncludeShearDiagram != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeShearDiagram, m_IncludeShearDiagram, value, true);

                    m_IncludeShearDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
        private bool m_IncludeAxialDiagram;
        /// <summary>
        /// Holds the shear diagram's name, for use by the shear setter above.
        /// </summary>
        public static readonly string __IncludeShearDiagram = LorvaraReflectProUtil.GetProName<LorvaraCellBeamModelReportSettings>(s => s.IncludeShearDiagram);
        public bool IncludeAxialDiagram
        {
            get { return m_IncludeAxialDiagram; }
            set
            {
                if (m_IncludeAxialDiagram != value)
                {
                    var arg = new Lorvara.Core.LorvaraCellBeamChangeEventArgs(GetType(), __IncludeAxialDiagram, m_IncludeAxialDiagram, value, true);

                    m_IncludeAxialDiagram = value;
                    OnChanged(this, arg);
                }
            }
        }
        private bool m_IncludeDefDiagram;
        /// <summary>
        /// The deflection diagram's name, field and property are declared together, and it defaults
        /// to excluded like the other diagrams.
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

        /// <summary>
        /// Stores the flag on the load case itself, not in this object, yet raises this object's
        /// change event so listeners see the report settings as changed.
        /// </summary>
        public void SetIncludeLoadCombination(LorvaraLoadCaseBase loadCase, bool include)
        {
            // No event is raised when the load case already has the requested flag.
            if (loadCase.IncludeInReporting != include)
            {
                // The flag is written before the event fires, so listeners that query the load
                // case see the new inclusion state.
                loadCase.IncludeInReporting = include;
                // Unlike the property setters, no change args with a name and old/new values are
                // built here; the parameterless overload is called instead.
                OnChanged();
            }
        }

        /// <summary>
        /// Reads straight from the load case; loadCase must not be null.
        /// </summary>
        public bool GetIncludeLoadCombination(LorvaraLoadCaseBase loadCase)
        {
            // Because the flag lives on the load case, every settings object given the same load
            // case returns the same answer.
            return loadCase.IncludeInReporting;
        }

    }
}
