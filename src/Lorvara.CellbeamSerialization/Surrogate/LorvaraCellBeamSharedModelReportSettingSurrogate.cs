/*
 * Persists the report settings shared across models: a shared flag, include flags for the
 * beam-elevation graphic and the shear-connector arrangement, and the reporting option enum.
 * ReadData consumes the version entry, then reads the four fields in the order WriteData writes
 * them, with no version branches.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;
namespace Lorvara.CellbeamSerialization.Surrogate
{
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
            var settings = graph as LorvaraCellBeamModelReportSharedSettings;
            // Version entry first. A graph of another type leaves settings null, and the next line
            // throws.
            ReadVersion(r);

            settings.IsSharedSettings = r.ReadBoolean("IsSharedSettings");
            settings.IncludeBeamElevationGraphic = r.ReadBoolean("IncludeBeamElevationGraphic");
            settings.IncludeShearConnectorArrangement = r.ReadBoolean("IncludeShearConnectorArrangement");
            // The enum is read back through ReadEnum with the same enum type the writer's overload
            // stores.
            settings.ReportOption = (LorvaraCellBeamReportingOptions)r.ReadEnum(typeof(LorvaraCellBeamReportingOptions), "ReportOption");

            return settings;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            var settings = graph as LorvaraCellBeamModelReportSharedSettings;

            // This field order must stay in step with ReadData.
            w.Write(settings.IsSharedSettings, "IsSharedSettings");
            w.Write(settings.IncludeBeamElevationGraphic, "IncludeBeamElevationGraphic");
            w.Write(settings.IncludeShearConnectorArrangement, "IncludeShearConnectorArrangement");
            w.Write(settings.ReportOption, "ReportOption");

        }
    }
}
