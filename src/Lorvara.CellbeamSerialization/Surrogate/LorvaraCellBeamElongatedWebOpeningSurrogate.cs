/*
 * Serializes an elongated web opening as the common web opening data, then its elongation type,
 * then an optional horizontal stiffener. A boolean flag written before the stiffener tells
 * ReadData whether the six stiffener values follow. The stream layout therefore varies per object,
 * and both methods must test the flag and read or write the six values in the same order.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamElongatedWebOpeningSurrogate : LorvaraCellBeamWebOpeningBaseSurrogate
	{
		public LorvaraCellBeamElongatedWebOpeningSurrogate()
			: base(typeof(LorvaraCellBeamElongatedWebOpening))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraCellBeamElongatedWebOpening();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraCellBeamElongatedWebOpening lorvaraCellBeamElongatedWebOpening = (LorvaraCellBeamElongatedWebOpening)graph;
			base.ReadData(r, graph);
			lorvaraCellBeamElongatedWebOpening.ElongatationType = (LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType)r.ReadEnum(typeof(LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType), "ElongatationType");
			// When the flag is false, nothing more is read and HorizStiff keeps whatever value the
			// new opening had.
			if (r.ReadBoolean("HasHorizStiff"))
			{
				// A fresh stiffener is created before its plates are filled, so values from any
				// earlier stiffener are not carried over.
				lorvaraCellBeamElongatedWebOpening.HorizStiff = new LorvaraCellBeamHorizStiff();
				lorvaraCellBeamElongatedWebOpening.HorizStiff.TopPlate.Width = r.ReadDouble("TopPlateWidth");
				lorvaraCellBeamElongatedWebOpening.HorizStiff.TopPlate.Thk = r.ReadDouble("TopPlateThk");
				lorvaraCellBeamElongatedWebOpening.HorizStiff.BtmPlate.Width = r.ReadDouble("BtmPlateWidth");
				lorvaraCellBeamElongatedWebOpening.HorizStiff.BtmPlate.Thk = r.ReadDouble("BtmPlateThk");
				lorvaraCellBeamElongatedWebOpening.HorizStiff.TopAppliedSides = r.ReadInt32("TopAppliedSides");
				lorvaraCellBeamElongatedWebOpening.HorizStiff.BtmAppliedSides = r.ReadInt32("BtmAppliedSides");
			}
			return lorvaraCellBeamElongatedWebOpening;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraCellBeamElongatedWebOpening lorvaraCellBeamElongatedWebOpening = (LorvaraCellBeamElongatedWebOpening)graph;
			base.WriteData(w, graph);
			w.Write(lorvaraCellBeamElongatedWebOpening.ElongatationType, "ElongatationType");
			// The flag comes from HasHorizStiff() rather than from a null test here. Whatever it
			// returns decides whether the six values below are written.
			bool flag = lorvaraCellBeamElongatedWebOpening.HasHorizStiff();
			w.Write(flag, "HasHorizStiff");
			if (flag)
			{
				w.Write(lorvaraCellBeamElongatedWebOpening.HorizStiff.TopPlate.Width, "TopPlateWidth");
				w.Write(lorvaraCellBeamElongatedWebOpening.HorizStiff.TopPlate.Thk, "TopPlateThk");
				w.Write(lorvaraCellBeamElongatedWebOpening.HorizStiff.BtmPlate.Width, "BtmPlateWidth");
				w.Write(lorvaraCellBeamElongatedWebOpening.HorizStiff.BtmPlate.Thk, "BtmPlateThk");
				w.Write(lorvaraCellBeamElongatedWebOpening.HorizStiff.TopAppliedSides, "TopAppliedSides");
				w.Write(lorvaraCellBeamElongatedWebOpening.HorizStiff.BtmAppliedSides, "BtmAppliedSides");
			}
		}
	}
}
