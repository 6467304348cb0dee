/*
 * Load gives the root element to ReadObject(XElement), which returns null, an object read earlier,
 * a known enum value, or a new object read through its surrogate. For a surrogate object, m_Fields
 * is pointed at that element's children, so each Read call the surrogate makes takes the next
 * child through Next. The outer enumerator is put back afterwards. Fields must be read in the
 * order they were written, and a named read throws if the element's name differs.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Runtime.Serialization;
using System.Xml;
using System.Xml.Linq;
using Lorvara.Serialization.Surrogates;

namespace Lorvara.Serialization.IO
{
  /// <summary>
  /// Reads what LorvaraXmlWriter writes. Each object's fields are read in order; fields left
  /// unread at the end of an object are skipped.
  /// </summary>
  internal class LorvaraXmlReader : ILorvaraReader
  {
    /// <summary>
    /// Reference ids map to instances across the whole load, so a "ref" anywhere later in the
    /// document returns the same instance.
    /// </summary>
    private readonly Dictionary<int, object> m_Objects = new Dictionary<int, object>();
    /// <summary>
    /// Null until ReadObject(XElement) sets it, so field reads work only while a surrogate is
    /// reading an object.
    /// </summary>
    private IEnumerator<XElement> m_Fields;

    public LorvaraXmlReader(object context)
    {
      Context = new LorvaraSerializationContext(context);
    }

    public LorvaraSerializationContext Context { get; }

    /// <summary>
    /// Each typed read below goes through ReadString, so it takes exactly one field; a null name
    /// skips the name check.
    /// </summary>
    public string ReadString(string name) { return Text(Next(name)); }
    public string ReadString() { return ReadString(null); }
    /// <summary>
    /// The invariant culture matches the writer's Format, so "1.5" reads the same under any machine
    /// locale.
    /// </summary>
    public double ReadDouble(string name) { return double.Parse(ReadString(name), NumberStyles.Float, CultureInfo.InvariantCulture); }
    public double ReadDouble() { return ReadDouble(null); }
    public bool ReadBoolean(string name) { return XmlConvert.ToBoolean(ReadString(name)); }
    public bool ReadBoolean() { return ReadBoolean(null); }
    public int ReadInt32(string name) { return XmlConvert.ToInt32(ReadString(name)); }
    public DateTime ReadDateTime(string name) { return XmlConvert.ToDateTime(ReadString(name), XmlDateTimeSerializationMode.RoundtripKind); }
    /// <summary>
    /// A stored name that enumType no longer declares makes Enum.Parse throw.
    /// </summary>
    public object ReadEnum(Type enumType, string name) { return Enum.Parse(enumType, ReadString(name)); }
    public object ReadObject(string name) { return ReadObject(Next(name)); }
    public object ReadObject() { return ReadObject(Next(null)); }

    public int ReadInt32()
    {
      XElement field = Next(null);
      // A four-byte "_raw" field is turned into an Int32 in the machine's byte order; any other
      // field is parsed as text.
      return field.Name.LocalName == "_raw" ? BitConverter.ToInt32(Convert.FromBase64String(field.Value), 0) : XmlConvert.ToInt32(Text(field));
    }

    public double[] ReadDoubleArray(string name)
    {
      string text = ReadString(name);
      // A null field stays a null array; "1 2.5" gives {1, 2.5}, and empty text gives an empty
      // array.
      return text?.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(s => double.Parse(s, NumberStyles.Float, CultureInfo.InvariantCulture)).ToArray();
    }

    public byte[] ReadByteArray(string name)
    {
      string text = ReadString(name);
      return text == null ? null : Convert.FromBase64String(text);
    }

    public int Read(byte[] buffer, int offset, int count)
    {
      byte[] bytes = Convert.FromBase64String(Next("_raw").Value);
      // The stored field is consumed either way: with 8 bytes stored and count 4, only 4 are
      // copied and 4 is returned.
      count = Math.Min(count, bytes.Length);
      Array.Copy(bytes, 0, buffer, offset, count);
      return count;
    }

    /// <summary>
    /// Reads the object an element holds. The instance is known by its reference id as soon as
    /// it is instantiated, so fields that refer back to it resolve.
    /// </summary>
    internal object ReadObject(XElement element)
    {
      if (element.Attribute("null") != null)
        return null;
      object graph;
      XAttribute attribute = element.Attribute("ref");
      if (attribute != null)
      {
        if (!m_Objects.TryGetValue((int)attribute, out graph))
          throw new SerializationException("'" + element.Name + "' refers to an object not read before it.");
        return graph;
      }
      attribute = element.Attribute("kt");
      if (attribute != null)
        return Enum.Parse(ResolveType(attribute.Value), element.Value);
      attribute = element.Attribute("t");
      ILorvaraSerializationSurrogate surrogate = attribute == null ? null : LorvaraTypeSurrogateSelector.Default.GetSurrogate((short)(int)attribute);
      if (surrogate == null)
        throw new SerializationException("'" + element.Name + "' holds no object of a registered type.");
      // The parent's enumerator is saved so that reading a nested object does not lose the
      // parent's place.
      IEnumerator<XElement> outer = m_Fields;
      m_Fields = element.Elements().GetEnumerator();
      try
      {
        attribute = element.Attribute("id");
        graph = surrogate.Instantiate(this);
        if (attribute != null)
          m_Objects[(int)attribute] = graph;
        graph = surrogate.ReadDirect(this, graph);
        // ReadDirect may return a different instance than Instantiate made, so later refs resolve
        // to the returned one.
        if (attribute != null)
          m_Objects[(int)attribute] = graph;
        return graph;
      }
      finally
      {
        // The parent's enumerator is restored even when the surrogate throws.
        m_Fields = outer;
      }
    }

    private XElement Next(string name)
    {
      if (!m_Fields.MoveNext())
        throw new SerializationException("The field '" + (name ?? "_") + "' is missing.");
      if (name != null && m_Fields.Current.Name.LocalName != name)
        throw new SerializationException("The field '" + name + "' was expected, '" + m_Fields.Current.Name + "' was found.");
      return m_Fields.Current;
    }

    private static string Text(XElement field)
    {
      // An element with no text and no null marker gives "", not null.
      return field.Attribute("null") != null ? null : field.Value;
    }

    /// <summary>
    /// A known type by its stored name, else the type the Binder gives for that name.
    /// </summary>
    private static Type ResolveType(string typeName)
    {
      Type type = LorvaraFormatterServices.Default.GetKnownType(typeName);
      SerializationBinder binder = LorvaraTypeSurrogateSelector.Default.Binder;
      // The Binder gets an empty assembly name and the stored full type name.
      if (type == null && binder != null)
        type = binder.BindToType(string.Empty, typeName);
      if (type == null)
        throw new SerializationException("The stored type '" + typeName + "' is not known.");
      return type;
    }
  }
}
