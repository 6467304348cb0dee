/*
 * Holds an attachment's raw bytes and writes them to disk either unchanged or as UTF-8 text;
 * static helpers convert text files and strings to and from the same byte form.
 */
using System.IO;
using System.Text;
using System.Xml.Serialization;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData
{
    public class LorvaraCellBeamAttachment : LorvaraObjectBase
    {
        /// <summary>
        /// UTF-8 without a byte-order mark, shared by saving and every conversion so text written
        /// and read back matches.
        /// </summary>
        private static readonly Encoding TxtEncoding = new UTF8Encoding(false);

        public enum LorvaraCellBeamAttachmentFileFormat
        {
            Bin,
            Text
        }

        public enum LorvaraCellBeamAttachmentFileType
        {
            CXL
        }

        public LorvaraCellBeamAttachmentFileType FileType { get; set; }
        public LorvaraCellBeamAttachmentFileFormat FileFormat { get; set; }
        public byte[] Data { get; set; }

        public void SaveToFile(string fileName)
        {
            if (FileFormat == LorvaraCellBeamAttachmentFileFormat.Text)
            {
                // Bytes are decoded and then re-encoded, so invalid UTF-8 sequences are written as
                // replacement characters, not as the original bytes.
                string text = GetString(Data);
                File.WriteAllText(fileName, text, TxtEncoding);
            }
            else if (FileFormat == LorvaraCellBeamAttachmentFileFormat.Bin)
            {
                File.WriteAllBytes(fileName, Data);
            }
        }

        public static byte[] GetBytesFromTxtFile(string txtFileName)
        {
            string txt;
            // This reader still detects a byte-order mark in the file, so a BOM on disk does not
            // end up in the returned bytes.
            using (StreamReader strIn = new StreamReader(txtFileName, TxtEncoding))
            {
                txt = strIn.ReadToEnd();
                strIn.Close();
            }

            return GetBytes(txt);
        }

        public static byte[] GetBytes(string text)
        {
            return TxtEncoding.GetBytes(text);
        }

        public static string GetString(byte[] textBytes)
        {
            return TxtEncoding.GetString(textBytes);
        }
    }
}
