/*
 * Reads and writes an attachment record made of a file type, a file format and a data payload,
 * using the same field names in ReadData and WriteData. Instantiate supplies a blank attachment
 * that ReadData fills. The encoding of the payload depends on FileFormat, so the format field
 * always comes before the data in the stream.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Serialization.IO;

using static Lorvara.CellbeamModel.ModelData.LorvaraCellBeamAttachment;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamAttachmentSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamAttachmentSurrogate() : base(typeof(LorvaraCellBeamAttachment))
        {
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamAttachment();
        }

        /// <summary>
        /// All four flag overrides return true, so every attachment opts in to the GUID, name,
        /// description and last-modified handling that the base surrogate provides.
        /// </summary>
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
            LorvaraCellBeamAttachment o = (LorvaraCellBeamAttachment)graph;

            // In version-1 streams this consumes the leading Version string. After that, the
            // fields are read in the same order that WriteData writes them.
            ReadVersion(r);
            o.FileType = (LorvaraCellBeamAttachmentFileType)r.ReadEnum(typeof(LorvaraCellBeamAttachmentFileType), "FileType");
            o.FileFormat = (LorvaraCellBeamAttachmentFileFormat)r.ReadEnum(typeof(LorvaraCellBeamAttachmentFileFormat), "FileFormat");
            // A text attachment is stored as a string through GetBytes and GetString. Other
            // formats are stored as a raw byte array, byte for byte. FileFormat must be read first
            // to choose the branch.
            if (o.FileFormat == LorvaraCellBeamAttachmentFileFormat.Text)
                o.Data = GetBytes(r.ReadString("Data"));
            else
                o.Data = r.ReadByteArray("Data");

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellBeamAttachment o = (LorvaraCellBeamAttachment)graph;

            w.Write(o.FileType, "FileType");
            w.Write(o.FileFormat, "FileFormat");
            // Text payloads are written through GetString, so ReadData must apply the matching
            // GetBytes to rebuild the byte array.
            if (o.FileFormat == LorvaraCellBeamAttachmentFileFormat.Text)
                w.Write(GetString(o.Data), "Data");
            else
                w.Write(o.Data, "Data");
        }
    }
}
