/*
 * Generic surrogate that stores a collection as a Count followed by that many items. Each item is
 * written and read as a nested object under the element name given to the constructor. T is the
 * collection type that Instantiate creates, and C is the item type.
 */
using Lorvara.Core.Base;
using Lorvara.Serialization.IO;
using System;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamCollectionSurrogate<T, C> : LorvaraCellBeamObjectSurrogate where T : class, new()
    {
        /// <summary>
        /// Element name used for every item on both write and read, so the two sides must use the
        /// same value.
        /// </summary>
        private string m_XmlItemName;
        public LorvaraCellBeamCollectionSurrogate(string xmlItemName) : base(typeof(T))
        {
            m_XmlItemName = xmlItemName;
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            return new T();
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            // T must derive from LorvaraCollectionBase<C>. Otherwise c is null and Add throws.
            T o = graph as T;

            ReadVersion(r);

            int count = r.ReadInt32("Count");
            LorvaraCollectionBase<C> c = o as LorvaraCollectionBase<C>;
            for (int i = 0; i < count; i++)
            {
                c.Add((C)r.ReadObject(m_XmlItemName));
            }

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCollectionBase<C> o = (LorvaraCollectionBase<C>)graph;
            w.Write(o.Count, "Count");
            foreach (C item in o)
            {
                w.WriteObject(item, m_XmlItemName);
            }
        }
    }
}
