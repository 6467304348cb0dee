/*
 * Stores an array of a primitive element type as a 4-byte length followed by its raw bytes. It
 * reads the array back by sizing it from that length and block-copying the bytes in.
 */
using System;
using System.Text;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal sealed class LorvaraCellBeamPrimitiveArraySerializationSurrogate<T> : LorvaraCellBeamSerializationSurrogate
    {
        private readonly int mTypeSize;
        public LorvaraCellBeamPrimitiveArraySerializationSurrogate() : base(typeof(T[]))
        {
            // Byte size of one element, for example 8 for double; Buffer.ByteLength throws for
            // element types that are not primitive.
            mTypeSize = Buffer.ByteLength(new T[1]);
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            return new T[reader.ReadInt32()];
        }

        public override object ReadDirect(ILorvaraReader reader, object graph)
        {
            T[] arr = graph as T[];
            // For a double array of length 3 this is 3 × 8 = 24 bytes, and an empty array moves no
            // data bytes.
            int totalbytes = arr.Length * mTypeSize;
            byte[] bytes = new byte[totalbytes];

            reader.Read(bytes, 0, totalbytes);
            Buffer.BlockCopy(bytes, 0, arr, 0, totalbytes);

            return arr;
        }

        public override void WriteDirect(ILorvaraWriter writer, object graph)
        {
            T[] arr = graph as T[];

            byte[] lenbytes = new byte[4];
            Buffer.BlockCopy(BitConverter.GetBytes(arr.Length), 0, lenbytes, 0, 4);
            writer.Write(lenbytes, 0, 4);

            int totalbytes = arr.Length * mTypeSize;
            byte[] bytes = new byte[totalbytes];
            Buffer.BlockCopy(arr, 0, bytes, 0, totalbytes);
            writer.Write(bytes, 0, totalbytes);
        }
    }
}
