/*
 * Defines XML-serializable change logs: each form section gets its own empty subclass of one
 * container, whose Logs list mixes modified, new and removed item records. A project log groups
 * the per-model logs and finds one by GUID. A static flag on the logger class holds a pause
 * setting for the whole process.
 */
using System.Collections.Generic;
using System.Xml.Serialization;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.Log
{
    //Log for form container element.

    public class LorvaraCellBeamContainerElement
    {
        /// <summary>
        /// Entries are stored as object so the three item kinds can share one ordered list; on
        /// write each entry gets ModifiedItem, NewItem or RemovedItem according to its runtime
        /// type, and on read that element name decides which type is created.
        /// </summary>
        [XmlArray]
        [XmlArrayItem(typeof(LorvaraCellBeamLogModifiedItem), ElementName = "ModifiedItem")]
        [XmlArrayItem(typeof(LorvaraCellBeamLogNewItem), ElementName = "NewItem")]
        [XmlArrayItem(typeof(LorvaraCellBeamLogRemoveItem), ElementName = "RemovedItem")]
        public List<object> Logs = new List<object>();
    }

    /// <summary>
    /// Adds no members; the separate type only gives this section its own XML type name and a
    /// distinct type to test for.
    /// </summary>
    public class LorvaraCellBeamFailedLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamFloorLoadingLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamGeneralInfoLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamSlabDetailsLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamStudsLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamEndForcesAndMomentsLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamAutomationLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamGeneralBeamInfoLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamMiscLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamRestraintsLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamAdditionaLoadsLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamLoadCombLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamGeneralArrangementLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamProfileLog : LorvaraCellBeamContainerElement
    {
    }

    public class LorvaraCellBeamProfileSpecialsLog : LorvaraCellBeamContainerElement
    {
    }

    //log for cellbeam
    [XmlType("ProjectLog")]
    public class LorvaraCellBeamProjectLog
    {
        /// <summary>
        /// Gets the model log.
        /// </summary>
        /// <param name="guid">The unique identifier.</param>
        /// <returns></returns>
        public LorvaraCellBeamModelLog GetModelLog(string guid)
        {
            // Linear scan in list order, so if two logs share a GUID the earlier one is returned.
            for (int i = 0; i < ModelsLog.Count; i++)
            {
                if (ModelsLog[i].GUID == guid)
                {
                    return ModelsLog[i];
                }
            }
            // Null for an empty list or no match, so callers must check before use.
            return null;
        }

        [XmlArray]
        [XmlArrayItem(typeof(LorvaraCellBeamModelLog), ElementName = "BayLog")]
        public List<LorvaraCellBeamModelLog> ModelsLog = new List<LorvaraCellBeamModelLog>();
    }

    public class LorvaraCellBeamChangesLogger
    {
        /// <summary>
        /// Static, so one value is shared by every caller in the process; it starts false.
        /// </summary>
        public static bool PauseLogging;
    }
}
