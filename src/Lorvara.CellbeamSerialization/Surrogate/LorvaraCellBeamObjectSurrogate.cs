/*
 * Provides the base read and write path for model objects. ReadDirect reads a header through
 * ReadLorvaraObject and then calls the virtual ReadData. WriteDirect writes the same header and
 * then calls WriteData. The four Serialize switches default to false, so a subclass that overrides
 * none of them writes an empty header. Version 1 files are read with the full header whatever the
 * switches say. That header includes a Version string and an object tag, and neither is ever
 * written.
 */
using System;
using Lorvara.Core.Base;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	internal class LorvaraCellBeamObjectSurrogate : LorvaraCellBeamSerializationSurrogate
	{
		/// <summary>
		/// Hands the time read in the header to ReadDirect, which keeps it for its own object
		/// while the object's data (sub-objects of the same type among them) is read.
		/// </summary>
		private DateTime m_LastModified;

		public LorvaraCellBeamObjectSurrogate(Type type)
			: base(type)
		{
		}

		public LorvaraCellBeamObjectSurrogate()
			: base(typeof(LorvaraObjectBase))
		{
		}

		/// <summary>
		/// By default a plain LorvaraObjectBase is created; each subclass returns its own type.
		/// </summary>
		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraObjectBase();
		}

		public virtual bool SerializeSerializableGUID()
		{
			return false;
		}

		public virtual bool SerializeName()
		{
			return false;
		}

		public virtual bool SerializeDescription()
		{
			return false;
		}

		public virtual bool SerializeLastModified()
		{
			return false;
		}

		public override object ReadDirect(ILorvaraReader r, object graph)
		{
			var lorvaraObjectBase = (ILorvaraObjectBase)graph;
			ReadLorvaraObject(r, lorvaraObjectBase);
			// If the header held no LastModified, this is still the value left by an earlier read,
			// or the default DateTime.
			DateTime lastModified = m_LastModified;
			ReadData(r, lorvaraObjectBase);
			// The time is applied only after ReadData has finished reading this object's own data.
			lorvaraObjectBase.LastModified = lastModified;
			return lorvaraObjectBase;
		}

		public override void WriteDirect(ILorvaraWriter w, object graph)
		{
			var lorvaraObjectBase = (ILorvaraObjectBase)graph;
			WriteLorvaraObject(w, lorvaraObjectBase);
			WriteData(w, lorvaraObjectBase);
		}

		/// <summary>
		/// By default no fields follow the header. Subclasses override this to read their own
		/// fields and return the object.
		/// </summary>
		public virtual object ReadData(ILorvaraReader r, object graph)
		{
			return graph;
		}

		public virtual void WriteData(ILorvaraWriter w, object graph)
		{
		}

		protected void ReadLorvaraObject(ILorvaraReader r, ILorvaraObjectBase obj)
		{
			if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
			{
				// The version 1 Version string is read only to advance past it, and its value is
				// discarded.
				r.ReadString("Version");
			}
			// Each header field is read if the file is version 1 or the subclass switch allows it.
			// The order is Name, GUID, Description, tag, then LastModified.
			if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1 || SerializeName())
			{
				obj.Name = r.ReadString("Name");
			}
			if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1 || SerializeSerializableGUID())
			{
				obj.SerializableGUID = r.ReadString("SerializableGUID");
			}
			if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1 || SerializeDescription())
			{
				obj.Description = r.ReadString("Description");
			}
			if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
			{
				// The tag appears only in version 1 files and is never written; a collection has none.
				object tag = r.ReadObject();
				if (obj is LorvaraObjectBase o) o.Tag = tag;
			}
			if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1 || SerializeLastModified())
			{
				// The time goes into the field rather than onto obj; ReadDirect applies it after
				// ReadData.
				m_LastModified = r.ReadDateTime("LastModified");
			}
		}

		protected void WriteLorvaraObject(ILorvaraWriter w, ILorvaraObjectBase graph)
		{
			ILorvaraObjectBase lorvaraObjectBase = graph;
			// Fields are written in the same order ReadLorvaraObject reads them, skipping those
			// whose switch is false.
			if (SerializeName())
			{
				w.Write(lorvaraObjectBase.Name, "Name");
			}
			if (SerializeSerializableGUID())
			{
				// The GUID is written in the form GetSerializableGUID returns, not as the raw
				// property.
				w.Write(LorvaraCellBeamSerializableGUIDController.GetSerializableGUID(lorvaraObjectBase.SerializableGUID), "SerializableGUID");
			}
			if (SerializeDescription())
			{
				w.Write(lorvaraObjectBase.Description, "Description");
			}
			if (SerializeLastModified())
			{
				// The time is written in the form GetDateTime returns for the object's
				// LastModified.
				w.Write(LorvaraCellBeamDateTimeController.GetDateTime(lorvaraObjectBase.LastModified), "LastModified");
			}
		}
	}
}
