using System.IO;
using System.Runtime.Serialization;
using System.Xml;
using System.Xml.Linq;
using Lorvara.Core.Base;
using Lorvara.Serialization.IO;

namespace Lorvara.Serialization
{
  /// <summary>
  /// Saves an object graph to a stream and loads it back, through the surrogates and known types
  /// registered with LorvaraTypeSurrogateSelector.Default and LorvaraFormatterServices.Default.
  /// </summary>
  public static class LorvaraSerializationManager
  {
    public enum LorvaraSerializationType
    {
      Xml,
      XML = Xml
    }

    /// <summary>
    /// Writes graph as the root element rootName. The stream is left open.
    /// </summary>
    public static void Save(object graph, LorvaraSerializationType type, string rootName, Stream stream)
    {
      using (XmlWriter writer = XmlWriter.Create(stream, new XmlWriterSettings { Indent = true, NewLineHandling = NewLineHandling.Entitize }))
      {
        new LorvaraXmlWriter(writer).WriteObject(graph, rootName);
      }
    }

    /// <summary>
    /// Reads the graph under the root element rootName. The context reaches the surrogates as
    /// reader.Context.StreamingContext.Context; a surrogate may fill it in place. A stream that is
    /// not XML, or whose root has another name, is refused with a SerializationException.
    /// </summary>
    public static T Load<T>(Stream stream, LorvaraSerializationType type, string rootName, ILorvaraObjectBase context)
    {
      XElement root;
      try
      {
        root = XDocument.Load(stream, LoadOptions.PreserveWhitespace).Root;
      }
      catch (XmlException e)
      {
        throw new SerializationException("The stream is not a " + rootName + " XML document.", e);
      }
      if (root.Name.LocalName != rootName)
        throw new SerializationException("The root element is '" + root.Name + "', not '" + rootName + "'.");
      return (T)new LorvaraXmlReader(context).ReadObject(root);
    }
  }
}
