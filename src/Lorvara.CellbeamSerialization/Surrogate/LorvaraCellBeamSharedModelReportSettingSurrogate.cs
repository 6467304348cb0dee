using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;
namespace Lorvara.CellbeamSerialization.Surrogate
{
    /// <summary>
    /// Handles report settings shared across the models of a project.
    /// </summary>
    internal class LorvaraCellbeamSharedModelReportSettingSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellbeamSharedModelReportSettingSurrogate() : base(typeof(LorvaraCellBeamModelReportSharedSettings))
        {
        }

        /// <summary>
        /// Instantiates an instance
        /// </summary>
        /// <param name="reader">The reader to use</param>
        /// <returns>Instance</returns>
        public override object Instantiate(Serialization.IO.ILorvaraReader reader)
        {
            return new LorvaraCellBeamModelReportSharedSettings();
        }

        public override object ReadData(Serialization.IO.ILorvaraReader r, object graph)
        {
            var atc = graph as LorvaraCellBeamModelReportSharedSettings;
            // Four fields in a fixed order, the same order WriteData writes them.
            ReadVersion(r);

            atc.IsSharedSettings = r.ReadBoolean("IsSharedSettings");
            atc.IncludeBeamElevationGraphic = r.ReadBoolean("IncludeBeamElevationGraphic");
            atc.IncludeShearConnectorArrangement = r.ReadBoolean("IncludeShearConnectorArrangement");
            // The enum is written by value name or number through the writer; renaming or
            // renumbering members can break older files.
            atc.ReportOption = (LorvaraCellBeamReportingOptions)r.ReadEnum(typeof(LorvaraCellBeamReportingOptions), "ReportOption");

            return atc;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            var atc = graph as LorvaraCellBeamModelReportSharedSettings;

            w.Write(atc.IsSharedSettings, "IsSharedSettings");
            w.Write(atc.IncludeBeamElevationGraphic, "IncludeBeamElevationGraphic");
            w.Write(atc.IncludeShearConnectorArrangement, "IncludeShearConnectorArrangement");
            w.Write(atc.ReportOption, "ReportOption");

        }
    }
}
