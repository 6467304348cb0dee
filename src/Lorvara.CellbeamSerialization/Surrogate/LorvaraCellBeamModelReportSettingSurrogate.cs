/*
 * Serializes report settings as three booleans and a reporting option enum. ReadData reads a
 * version and then the fields in the order WriteData writes them: Report, the beam elevation
 * graphic flag, the shear connector flag, and then ReportOption.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamModelReportSettingSurrogate : LorvaraCellBeamObjectSurrogate
	{
		public LorvaraCellBeamModelReportSettingSurrogate()
			: base(typeof(LorvaraCellBeamModelReportSettings))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraCellBeamModelReportSettings();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraCellBeamModelReportSettings lorvaraCellBeamModelReportSettings = (LorvaraCellBeamModelReportSettings)graph;
			ReadVersion(r);
			lorvaraCellBeamModelReportSettings.Report = r.ReadBoolean("Report");
			lorvaraCellBeamModelReportSettings.IncludeBeamElevationGraphic = r.ReadBoolean("IncludeBeamElevationGraphic");
			lorvaraCellBeamModelReportSettings.IncludeShearConnectorArrangement = r.ReadBoolean("IncludeShearConnectorArrangement");
			// The enum is read by its type and cast back.
			lorvaraCellBeamModelReportSettings.ReportOption = (LorvaraCellBeamReportingOptions)r.ReadEnum(typeof(LorvaraCellBeamReportingOptions), "ReportOption");
			return lorvaraCellBeamModelReportSettings;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraCellBeamModelReportSettings lorvaraCellBeamModelReportSettings = (LorvaraCellBeamModelReportSettings)graph;
			// The writes must follow the same order as the reads in ReadData, and ReportOption
			// must stay last.
			w.Write(lorvaraCellBeamModelReportSettings.Report, "Report");
			w.Write(lorvaraCellBeamModelReportSettings.IncludeBeamElevationGraphic, "IncludeBeamElevationGraphic");
			w.Write(lorvaraCellBeamModelReportSettings.IncludeShearConnectorArrangement, "IncludeShearConnectorArrangement");
			w.Write(lorvaraCellBeamModelReportSettings.ReportOption, "ReportOption");
		}
	}
}
