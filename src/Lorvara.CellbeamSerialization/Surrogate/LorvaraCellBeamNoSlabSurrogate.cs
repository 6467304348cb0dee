/*
 * Serializes an object with no slab as nothing but its collection of slab openings. That
 * collection is written and read back as one object under a single name, after a version on read.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Base;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamNoSlabSurrogate : LorvaraCellBeamObjectSurrogate
	{
		public LorvaraCellBeamNoSlabSurrogate()
			: base(typeof(LorvaraNoSlab))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraNoSlab();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraNoSlab lorvaraNoSlab = (LorvaraNoSlab)graph;
			ReadVersion(r);
			// The collection is read as one object and cast to the typed opening collection.
			lorvaraNoSlab.SlabOpenings = (LorvaraObjCollectionBase<LorvaraSlabOpening>)r.ReadObject("SlabOpeningCollection");
			return lorvaraNoSlab;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraNoSlab lorvaraNoSlab = (LorvaraNoSlab)graph;
			w.WriteObject(lorvaraNoSlab.SlabOpenings, "SlabOpeningCollection");
		}
	}
}
