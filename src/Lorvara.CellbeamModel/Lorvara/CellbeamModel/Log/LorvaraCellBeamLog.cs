/*
 * Holds XML-serializable change-log data. A model log has Name and GUID attributes and a list of
 * session logs, written under a "Sessions" element with one "SessionLog" element per entry. The
 * three item classes record a changed, added or removed value by name, all as XML attributes.
 */
#region Using Directives
using System.Collections.Generic;
using System.Xml.Serialization;
#endregion

namespace Lorvara.CellbeamModel.Log
{
    public class LorvaraCellBeamLogModifiedItem
    {
        [XmlAttribute]
        public string Name;
        [XmlAttribute]
        public string OldValue;
        [XmlAttribute]
        public string NewValue;        
    }

    public class LorvaraCellBeamLogNewItem
    {
        [XmlAttribute]
        public string Name;
        [XmlAttribute]
        public string Value;
    }

    public class LorvaraCellBeamLogRemoveItem
    {
        [XmlAttribute]
        public string Name;
        [XmlAttribute]
        public string OldValue;
    }

    public class LorvaraCellBeamModelLog
    {
        [XmlAttribute]
        public string Name;
        [XmlAttribute]
        public string GUID;

        [XmlArray("Sessions"), XmlArrayItem(typeof(LorvaraCellBeamSessionLog), ElementName = "SessionLog")]
        public List<LorvaraCellBeamSessionLog> m_SessionsLog = new List<LorvaraCellBeamSessionLog>();

        /// <summary>
        /// XmlIgnore keeps this out of the XML, so after deserialization it stays null until
        /// AddNewSession is called.
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public LorvaraCellBeamSessionLog CurrentSession;

        /// <summary>
        /// The new session is appended after any existing ones and becomes the current one.
        /// </summary>
        public void AddNewSession()
        {
            CurrentSession = new LorvaraCellBeamSessionLog();
            m_SessionsLog.Add(CurrentSession);
        }
    }
}
