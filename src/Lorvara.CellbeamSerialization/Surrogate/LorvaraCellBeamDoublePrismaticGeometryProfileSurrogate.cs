/*
 * Serializes the double prismatic profile controller by delegating entirely to the single-segment
 * geometry surrogate, since this type adds no fields of its own. Unlike the double tapered
 * surrogate, it reads no version of its own before the base data.
 */
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamDoublePrismaticGeometryProfileSurrogate : LorvaraCellBeamSingleSegmentGeometryProfileSurrogate
	{
		public LorvaraCellBeamDoublePrismaticGeometryProfileSurrogate()
			: base(typeof(LorvaraCellBeamDoublePrismaticGeometryProfileController))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraCellBeamDoublePrismaticGeometryProfileController();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraCellBeamDoublePrismaticGeometryProfileController lorvaraCellBeamDoublePrismaticGeometryProfileController = (LorvaraCellBeamDoublePrismaticGeometryProfileController)graph;
			// The cast on the line above only checks the type; all stored fields are read by the
			// base surrogate.
			base.ReadData(r, graph);
			return lorvaraCellBeamDoublePrismaticGeometryProfileController;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraCellBeamDoublePrismaticGeometryProfileController lorvaraCellBeamDoublePrismaticGeometryProfileController = (LorvaraCellBeamDoublePrismaticGeometryProfileController)graph;
			base.WriteData(w, graph);
		}
	}
}
