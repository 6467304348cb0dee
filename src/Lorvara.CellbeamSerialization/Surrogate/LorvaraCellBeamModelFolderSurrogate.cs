/*
 * Serializes a model group (a folder in a tree of groups). It overrides all four header switches
 * so that name, GUID, description and last-modified time precede the group's own data. The group's
 * own data is its nested sub-group collection, a tree index string and an Expanded flag.
 * Sub-groups are read and written as one object by name.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Base;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamModelFolderSurrogate : LorvaraCellBeamObjectSurrogate
	{
		public LorvaraCellBeamModelFolderSurrogate()
			: base(typeof(LorvaraCellBeamModelGroup))
		{
		}

		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraCellBeamModelGroup();
		}

		public override bool SerializeSerializableGUID()
		{
			return true;
		}

		public override bool SerializeName()
		{
			return true;
		}

		public override bool SerializeDescription()
		{
			return true;
		}

		public override bool SerializeLastModified()
		{
			return true;
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			LorvaraCellBeamModelGroup lorvaraCellBeamModelGroup = (LorvaraCellBeamModelGroup)graph;
			ReadVersion(r);
			// The sub-group collection is read as one object and cast to the typed collection.
			lorvaraCellBeamModelGroup.SubModelGroups = (LorvaraObjCollectionBase<LorvaraCellBeamModelGroup>)r.ReadObject("ModelGroupCollection");
			lorvaraCellBeamModelGroup.TreeIndex = r.ReadString("TreeIndex");
			// Expanded is read only when the file is newer than version 3, but WriteData always
			// writes it.
			if (LorvaraCellbeamSerializationManager.After_SerializationVersion3)
			{
				lorvaraCellBeamModelGroup.Expanded = r.ReadBoolean("Expanded");
			}
			return lorvaraCellBeamModelGroup;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			LorvaraCellBeamModelGroup lorvaraCellBeamModelGroup = (LorvaraCellBeamModelGroup)graph;
			w.WriteObject(lorvaraCellBeamModelGroup.SubModelGroups, "ModelGroupCollection");
			w.Write(lorvaraCellBeamModelGroup.TreeIndex, "TreeIndex");
			w.Write(lorvaraCellBeamModelGroup.Expanded, "Expanded");
		}
	}
}
