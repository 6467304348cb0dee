/*
 * Writes an analysis result to a stream as XML. Serialize hands the nested Data wrapper to
 * XmlSerializer, and because Data implements IXmlSerializable, XmlSerializer calls its WriteXml.
 * WriteXml writes each check collection output through DataContractSerializer, renames its root to
 * "collection" and strips all namespaces. It then appends the maximum factors with an ordinary
 * XmlSerializer. Reading back is not supported, and the StreamWriter stays open until Dispose,
 * which also closes the stream.
 */
using System;
using System.Linq;
using System.IO;
using System.Linq.Expressions;
using System.Runtime.Serialization;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using System.Xml.Serialization;
using System.Collections.Generic;

namespace Lorvara.CommonData.Output
{
    /// <summary>
    /// Seriliaze LorvaraCellBeamModelAnalysis Out put
    /// </summary>
    public class LorvaraCellBeamModelAnalysisSerializer : IDisposable
    {
        /// <summary>
        /// Null until Serialize runs; kept so that Dispose can release the StreamWriter and its
        /// stream.
        /// </summary>
        TextWriter writer;
        /// <summary>
        /// Serializes object to specified stream.
        /// </summary>
        /// <param name="stream"></param>
        /// <param name="results"></param>
        public void Serialize(Stream stream, LorvaraCellBeamModelAnalysisResults results)
        {
            XmlSerializer x = new XmlSerializer(typeof(Data));
            writer = new StreamWriter(stream);
            x.Serialize(writer, new Data(results));
        }

        /// <summary>
        /// dispose the resources
        /// </summary>
        public void Dispose()
        {
            // Calling Dispose before Serialize does nothing.
            if (writer != null)
                writer.Dispose();
        }

        #region Data : Serialize class

        /// <summary>
        /// Serialize Data
        /// </summary>
        public class Data : IXmlSerializable
        {
            /// <summary>
            /// Only the one-argument constructor sets this; the parameterless constructor that
            /// XmlSerializer requires leaves it null.
            /// </summary>
            LorvaraCellBeamModelAnalysisResults m_Results;
            
            /// <summary>
            /// Data
            /// </summary>
            public Data()
            {
            }

            /// <summary>
            /// Data
            /// </summary>
            public Data(LorvaraCellBeamModelAnalysisResults res)
            {
                m_Results = res;
            }

            /// <summary>
            /// return null
            /// </summary>
            /// <returns>null</returns>
            public XmlSchema GetSchema()
            {
                return null;
            }

            /// <summary>
            /// Read xml (not supported)
            /// </summary>
            /// <param name="reader">to read xml</param>
            public void ReadXml(XmlReader reader)
            {
                throw new NotSupportedException();
            }

            /// <summary>
            /// write xml
            /// </summary>
            /// <param name="writer">to write xml</param>
            public void WriteXml(XmlWriter writer)
            {
                foreach (var r in m_Results.CheckCollectionOutputList)
                    this.Serialize(writer, r);

                // The extra type array registers List of NullFactor with the serializer alongside
                // the declared list type.
                var ser = new XmlSerializer(typeof(List<LorvaraCellEngineCheckUnityFactor>),
                    new Type[] { typeof(List<LorvaraCellEngineCheckUnityFactor.NullFactor>) });
                ser.Serialize(writer, m_Results.GetMaxFactors());
            }

            /// <summary>
            /// Writes the object with DataContractSerializer into a string, parses that into an
            /// XElement, renames the root, removes namespaces and copies the result into the outer
            /// writer.
            /// </summary>
            private void Serialize(XmlWriter writer, Object obj)
            {
                // DataContractSerializer still needs a setter, if only a private one, on each
                // data member, such as the outputs on LorvaraCrossSecOutput.
                DataContractSerializerSettings settings = new DataContractSerializerSettings();
                settings.SerializeReadOnlyTypes = true;
                DataContractSerializer ser =
                    new DataContractSerializer(obj.GetType(), settings);
                StringWriter strWriter = new StringWriter();
                XmlTextWriter xmlTW = new XmlTextWriter(strWriter);
                ser.WriteObject(xmlTW, obj);

                // The XML is parsed into a tree so that it can be rewritten before being copied
                // into the outer writer.
                XElement tempEl = XElement.Parse(strWriter.ToString());

                tempEl.Name = "collection";
                RemoveAllNamespaces(tempEl).WriteTo(writer);
            }

            /// <summary>
            /// Rebuilds the tree recursively using local names only, so an input such as a:Foo
            /// containing a:Bar with text 1 becomes Foo containing Bar with text 1. Leaves keep
            /// their text and attributes. Elements with children keep only their child elements, so
            /// their own attributes are dropped. Copied attributes keep any namespace they carry.
            /// </summary>
            private static XElement RemoveAllNamespaces(XElement xmlDocument)
            {
                if (!xmlDocument.HasElements)
                {
                    XElement xElement = new XElement((XName)xmlDocument.Name.LocalName);
                    xElement.Value = xmlDocument.Value;

                    foreach (XAttribute attribute in xmlDocument.Attributes())
                        xElement.Add(attribute);

                    return xElement;
                }
                return new XElement((XName)xmlDocument.Name.LocalName, xmlDocument.Elements().Select(el => RemoveAllNamespaces(el)));
            }
        }
        #endregion

    }
}
