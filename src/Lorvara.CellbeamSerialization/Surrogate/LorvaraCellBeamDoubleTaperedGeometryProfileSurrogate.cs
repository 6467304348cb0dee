/*
 * Serializes the double tapered profile controller as the single-segment geometry data followed by
 * one enum naming the deep end. ReadData reads a version, then the base fields, then
 * DoubleTaperedDeepEnd. WriteData emits the base fields and then the enum, so both sides keep the
 * base data ahead of the deep-end value.
 */
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamDoubleTaperedGeometryProfileSurrogate : LorvaraCellBeamSingleSegmentGeometryProfileSurrogate
	{
		public LorvaraCellBeamDoubleTaperedGeometryProfileSurrogate()
			: base(typeof(LorvaraCellBeamDoubleTaperedGeometryProfileController))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraCellBeamDoubleTaperedGeometryProfileController();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraCellBeamDoubleTaperedGeometryProfileController lorvaraCellBeamDoubleTaperedGeometryProfileController = (LorvaraCellBeamDoubleTaperedGeometryProfileController)graph;
			ReadVersion(r);
			base.ReadData(r, graph);
			// This must come after base.ReadData, because WriteData writes it after the base
			// fields.
			lorvaraCellBeamDoubleTaperedGeometryProfileController.DoubleTaperedDeepEnd = (LorvaraCellBeamDoubleTaperedDeepEnd)r.ReadEnum(typeof(LorvaraCellBeamDoubleTaperedDeepEnd), "DoubleTaperedDeepEnd");
			return lorvaraCellBeamDoubleTaperedGeometryProfileController;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraCellBeamDoubleTaperedGeometryProfileController lorvaraCellBeamDoubleTaperedGeometryProfileController = (LorvaraCellBeamDoubleTaperedGeometryProfileController)graph;
			base.WriteData(w, graph);
			w.Write(lorvaraCellBeamDoubleTaperedGeometryProfileController.DoubleTaperedDeepEnd, "DoubleTaperedDeepEnd");
		}
	}
}
