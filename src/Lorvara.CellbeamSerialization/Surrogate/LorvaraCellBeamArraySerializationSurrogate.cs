/*
 * Serializes an array of T as a "Length" field followed by each element in index order, all under
 * the item name given to the constructor. Reading takes two calls on the same reader: Instantiate
 * reads the length and allocates an array of default values, then ReadDirect fills it slot by
 * slot. For example, {a, b} is written as Length 2, then a, then b.
 */
using System;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamArraySerializationSurrogate<T> : LorvaraCellBeamSerializationSurrogate
    {
        private string m_XmlItemName;

        public LorvaraCellBeamArraySerializationSurrogate(string xmlItemName) : base(typeof(T[])) 
        {
            m_XmlItemName = xmlItemName;
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            Int32 length = reader.ReadInt32("Length");
            return new T[length];
        }

        public override object ReadDirect(ILorvaraReader reader, object graph)
        {
            T[] items = (T[])graph;

            for (int i = 0; i < items.Length; i++)
            { 
                items[i] = (T)reader.ReadObject(m_XmlItemName);
            }

            return items;
        }

        public override void WriteDirect(ILorvaraWriter writer, object graph)
        {            
            T[] items = (T[])graph;
            // Length must come first because Instantiate reads it before any element to size the
            // array; an empty array writes only this field.
            writer.Write(items.Length, "Length");
            foreach (var item in items)
            {
                writer.WriteObject(item, m_XmlItemName);
            }
        }
    }
}
