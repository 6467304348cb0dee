/*
 * Reads and writes a distributed load as four doubles, a load source Id and a load type, in one
 * fixed order. ReadData first reads a version and then restores the fields in the order WriteData
 * emits them. The load type is not stored in version 1 files, so for those it is derived from the
 * load source.
 */
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamDistributedLoadSurrogate : LorvaraCellBeamObjectSurrogate
	{
		public LorvaraCellBeamDistributedLoadSurrogate()
			: base(typeof(LorvaraDistributedLoad))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraDistributedLoad();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraDistributedLoad result = (LorvaraDistributedLoad)graph;
			ReadVersion(r);
			result.Value1 = r.ReadDouble("Value1");
			result.Value2 = r.ReadDouble("Value2");
			result.Location1 = r.ReadDouble("Location1");
			result.Location2 = r.ReadDouble("Location2");
			// Only the source's Id is stored, and GetSourceById maps it back to a source object on
			// read.
			result.LoadSource = LorvaraLoadSource.GetSourceById(r.ReadInt32("LoadSourceId"));
			// For files from neither branch, LoadType keeps the value the new object had from
			// Instantiate.
			if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
			{
				result.LoadType = (LorvaraLoadType)r.ReadEnum(typeof(LorvaraLoadType), "LoadType");
			}
			else if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
			{
				// For example, a version 1 load whose source is EndMoment or a subtype of it
				// becomes DesignValue, and any other source stays CharacteristicValue.
				result.LoadType = LorvaraLoadType.CharacteristicValue;
				if (result.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.EndMoment))
				{
					result.LoadType = LorvaraLoadType.DesignValue;
				}
			}
			return result;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraDistributedLoad lorvaraDistributedLoad = (LorvaraDistributedLoad)graph;
			w.Write(lorvaraDistributedLoad.Value1, "Value1");
			w.Write(lorvaraDistributedLoad.Value2, "Value2");
			w.Write(lorvaraDistributedLoad.Location1, "Location1");
			w.Write(lorvaraDistributedLoad.Location2, "Location2");
			w.Write(lorvaraDistributedLoad.LoadSource.Id, "LoadSourceId");
			w.Write(lorvaraDistributedLoad.LoadType, "LoadType");
		}
	}
}
