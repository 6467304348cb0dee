/*
 * Stores a LorvaraGUID as a single unnamed string through ReadDirect and WriteDirect, with no
 * header or version.
 */
using Lorvara.Core;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamGUIDSurrogate : LorvaraCellBeamSerializationSurrogate
	{
		public LorvaraCellBeamGUIDSurrogate()
			: base(typeof(LorvaraGUID))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return default(LorvaraGUID);
		}

		public override object ReadDirect(ILorvaraReader r, object graph)
		{
			var lorvaraGUID = (LorvaraGUID)graph;
			var text = r.ReadString();
			lorvaraGUID.SetGUID(text);
			return lorvaraGUID;
		}

		public override void WriteDirect(ILorvaraWriter w, object graph)
		{
			var lorvaraGUID = (LorvaraGUID)graph;
			// This string form is the text that ReadDirect later passes to SetGUID.
			w.Write(lorvaraGUID.ToString());
		}
	}
}
