using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization;
using System.Xml;
using Lorvara.Core.Utility;
using Lorvara.Serialization.Surrogates;

namespace Lorvara.Serialization.IO
{
  /// <summary>
  /// Writes a graph as XML. A field is an element of its name holding its text; an object is an
  /// element with its surrogate's type id "t" and reference id "id", holding its fields; an object
  /// already written is an empty element with "ref"; a known type's value carries its type name in
  /// "kt"; null is null="1". Unnamed fields are named "_", raw bytes "_raw" (base64).
  /// </summary>
  internal class LorvaraXmlWriter : ILorvaraWriter
  {
    private readonly XmlWriter m_Writer;
    private readonly Dictionary<object, int> m_Ids = new Dictionary<object, int>(new ReferenceComparer());

    public LorvaraXmlWriter(XmlWriter writer)
    {
      m_Writer = writer;
    }

    public void Write(string value, string name) { WriteField(name, value); }
    public void Write(double value, string name) { WriteField(name, Format(value)); }
    public void Write(bool value, string name) { WriteField(name, XmlConvert.ToString(value)); }
    public void Write(int value, string name) { WriteField(name, XmlConvert.ToString(value)); }
    public void Write(DateTime value, string name) { WriteField(name, XmlConvert.ToString(value, XmlDateTimeSerializationMode.RoundtripKind)); }
    public void Write(Enum value, string name) { WriteField(name, value.GetDeclaredName()); }
    public void Write(double[] value, string name) { WriteField(name, value == null ? null : string.Join(" ", value.Select(Format))); }
    public void Write(byte[] value, string name) { WriteField(name, value == null ? null : Convert.ToBase64String(value)); }
    public void Write(string value) { WriteField("_", value); }
    public void Write(byte[] buffer, int offset, int count) { WriteField("_raw", Convert.ToBase64String(buffer, offset, count)); }

    public void WriteObject(object graph, string name)
    {
      m_Writer.WriteStartElement(name);
      int id;
      short typeId;
      ILorvaraSerializationSurrogate surrogate;
      if (graph == null)
      {
        m_Writer.WriteAttributeString("null", "1");
      }
      else if (m_Ids.TryGetValue(graph, out id))
      {
        m_Writer.WriteAttributeString("ref", XmlConvert.ToString(id));
      }
      else if ((surrogate = LorvaraTypeSurrogateSelector.Default.GetSurrogate(graph.GetType(), out typeId)) != null)
      {
        m_Writer.WriteAttributeString("t", XmlConvert.ToString(typeId));
        // A value type is copied when boxed, so it has no identity to share.
        if (!graph.GetType().IsValueType)
        {
          m_Ids.Add(graph, id = m_Ids.Count + 1);
          m_Writer.WriteAttributeString("id", XmlConvert.ToString(id));
        }
        surrogate.Write(this, graph);
      }
      else if (LorvaraFormatterServices.Default.IsKnownType(graph.GetType()))
      {
        m_Writer.WriteAttributeString("kt", graph.GetType().FullName);
        m_Writer.WriteString(graph is Enum e ? e.GetDeclaredName() : graph.ToString());
      }
      else
      {
        throw new SerializationException("No surrogate is registered for the type " + graph.GetType().FullName + ".");
      }
      m_Writer.WriteEndElement();
    }

    private void WriteField(string name, string text)
    {
      m_Writer.WriteStartElement(name);
      if (text == null)
        m_Writer.WriteAttributeString("null", "1");
      else
        m_Writer.WriteString(text);
      m_Writer.WriteEndElement();
    }

    /// <summary>
    /// The shortest text that reads back as the same double ("R" does not always round-trip on
    /// .NET Framework; "G17" does).
    /// </summary>
    internal static string Format(double value)
    {
      string text = value.ToString("R", CultureInfo.InvariantCulture);
      return double.Parse(text, NumberStyles.Float, CultureInfo.InvariantCulture).Equals(value) ? text : value.ToString("G17", CultureInfo.InvariantCulture);
    }

    private sealed class ReferenceComparer : IEqualityComparer<object>
    {
      public new bool Equals(object x, object y) { return ReferenceEquals(x, y); }
      public int GetHashCode(object obj) { return RuntimeHelpers.GetHashCode(obj); }
    }
  }
}
