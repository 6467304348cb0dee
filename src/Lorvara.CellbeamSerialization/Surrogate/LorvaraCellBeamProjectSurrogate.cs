/*
 * Reads and writes the root project record. It begins with a header of file version, software
 * version, build number, project identity, last-modified date, working scope and a text summary,
 * followed by project details, the model and group collections, shared report settings and
 * attachments. ReadDirect records header values in the serialization manager's InputFileInfo and
 * branches on the file's serialization version, because version 1 files order the header
 * differently and lack some fields. When ReadHeaderOnly is set, reading stops after the header,
 * and WriteDirect always writes the newer layout.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;
using Lorvara.Serialization.IO;
using System;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    /// <summary>
    /// Surrogate for <see cref="LorvaraCellBeamProject"/>
    /// </summary>
    internal class LorvaraCellBeamProjectSurrogate : LorvaraCellBeamObjectSurrogate
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public LorvaraCellBeamProjectSurrogate() : base(typeof(LorvaraCellBeamProject)) { }
        
        /// <summary>
        /// Instantiates an instance
        /// </summary>
        /// <param name="reader">The reader to use</param>
        /// <returns>Instance</returns>
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamProject();
        }
        /// <summary>
        /// Reads data
        /// </summary>
        /// <param name="r">Reader</param>
        /// <param name="graph">Object</param>
        /// <returns>Object</returns>
        public override object ReadDirect(ILorvaraReader r, object graph)
        {
            var prj = graph as LorvaraCellBeamProject;
            // The stored version is recorded before any version check below runs.
            LorvaraCellbeamSerializationManager.InputFileInfo.FileSerializationVersion = r.ReadString("Version");
            DateTime lastModTemp;

            // Version 1 header order is Name, GUID, Description, a Tag object, LastModified, a
            // second version string, then software version and build number; there is no
            // ProjectType.
            if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            {
                prj.Name = r.ReadString("Name");
                prj.SerializableGUID = r.ReadString("SerializableGUID");
                prj.Description = r.ReadString("Description");
                prj.Tag = r.ReadObject();
                lastModTemp = r.ReadDateTime("LastModified");
                // Read only to step past the repeated version entry; the value is discarded.
                r.ReadString("Version");

                LorvaraCellbeamSerializationManager.InputFileInfo.FileSoftwareVersion = r.ReadString("SoftwareVersion");
                LorvaraCellbeamSerializationManager.InputFileInfo.FileBuildNo = r.ReadString("BuildNo");
            }
            else
            {
                // Later versions put software version and build number first and add ProjectType,
                // matching WriteDirect.
                LorvaraCellbeamSerializationManager.InputFileInfo.FileSoftwareVersion = r.ReadString("SoftwareVersion");
                LorvaraCellbeamSerializationManager.InputFileInfo.FileBuildNo = r.ReadString("BuildNo");
                prj.Name = r.ReadString("Name");
                prj.SerializableGUID = r.ReadString("SerializableGUID");
                prj.ProjectType = (Core.Enums.LorvaraCellBeamProjectType)r.ReadEnum(typeof(Core.Enums.LorvaraCellBeamProjectType), "ProjectType");
                prj.Description = r.ReadString("Description");
                lastModTemp = r.ReadDateTime("LastModified");
            }
            LorvaraCellbeamSerializationManager.InputFileInfo.FileWorkingScope = (LorvaraCellBeamWorkingScope)r.ReadEnum(typeof(LorvaraCellBeamWorkingScope), "WorkingScope");
            LorvaraCellbeamSerializationManager.InputFileInfo.FileHeaderInfo = r.ReadString("HeaderInfo");
            
            // A header-only read returns with identity, file info and HeaderInfo filled in but
            // LastModified unassigned, since lastModTemp is applied only at the end.
            if (LorvaraCellbeamSerializationManager.ReadHeaderOnly)
            {
                return prj;
            }

            prj.CompanyName = r.ReadString("CompanyName");
            prj.ClientName = r.ReadString("ClientName");
            prj.JobNo = r.ReadString("JobNo");
            prj.Reference = r.ReadString("Reference");
            prj.Engineer = r.ReadString("Engineer");
            prj.DesignCode = (Core.Enums.LorvaraDesignCodeType)r.ReadEnum(typeof(Core.Enums.LorvaraDesignCodeType), "DesignCode");
            prj.ECAnnexType = (Core.Enums.LorvaraECAnnexType)r.ReadEnum(typeof(Core.Enums.LorvaraECAnnexType), "ECAnnexType");
            prj.PassedModels = r.ReadInt32("PassedModels");
            prj.FailedModels = r.ReadInt32("FailedModels");

            // Nested collections are read by name and cast directly, so a stored object of another
            // type throws InvalidCastException.
            prj.Models = (LorvaraObjCollectionBase<LorvaraSingleBeamModel>)r.ReadObject("ModelCollection");
            prj.ModelGroups = (LorvaraObjCollectionBase<LorvaraCellBeamModelGroup>)r.ReadObject("ModelGroupCollection");
           
            prj.SharedModelReportSetting = (LorvaraCellBeamModelReportSharedSettings)r.ReadObject("ReportSharedSettings");
            
            // Attachments are read only from files after version 1.
            if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
                prj.Attachments = (LorvaraObjCollectionBase<LorvaraCellBeamAttachment>)r.ReadObject("Attachments");

            // Version 1 projects get their tree indexes rebuilt after loading.
            if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1) 
                prj.ResetTreeIndex(null);

            // LastModified is assigned last, after every nested object has been read.
            prj.LastModified = lastModTemp;
            return prj;
        }
        /// <summary>
        /// Writes data
        /// </summary>
        /// <param name="w">Writer</param>
        /// <param name="graph">Object</param>
        public override void WriteDirect(ILorvaraWriter w, object graph)
        {
            var prj = graph as LorvaraCellBeamProject;
            // With SaveUsingSerV5 set, the version the file was opened with is written; otherwise
            // SerializationVersion6 is written.
            if (LorvaraCellbeamSerializationManager.SaveUsingSerV5)
                w.Write(LorvaraCellbeamSerializationManager.OpenedSerializationVersion, "Version");
            else
                w.Write(LorvaraCellbeamSerializationManager.SerializationVersion6, "Version");

            w.Write(LorvaraCellBeamVersion.VERSION, "SoftwareVersion");
            // The build number written here is this build's.
            w.Write(LorvaraCellBeamVersion.BuildNo, "BuildNo");
            w.Write(prj.Name, "Name");
            // The GUID and the date pass through their controllers rather than being written as
            // held.
            w.Write(LorvaraCellBeamSerializableGUIDController.GetSerializableGUID(prj.SerializableGUID), "SerializableGUID");
            w.Write(prj.ProjectType, "ProjectType");
            w.Write(prj.Description, "Description");           
            w.Write(LorvaraCellBeamDateTimeController.GetDateTime(prj.LastModified), "LastModified");
            w.Write(LorvaraCellBeamVersion.WorkingScope, "WorkingScope");
            // HeaderInfo is the summary text that a header-only read gets without reading the
            // model collections.
            w.Write(BuildHeaderInfo(prj), "HeaderInfo");

            w.Write(prj.CompanyName, "CompanyName");
            w.Write(prj.ClientName, "ClientName");
            w.Write(prj.JobNo, "JobNo");
            w.Write(prj.Reference, "Reference");
            w.Write(prj.Engineer, "Engineer");
            w.Write(prj.DesignCode, "DesignCode");
            w.Write(prj.ECAnnexType, "ECAnnexType");
            w.Write(prj.PassedModels, "PassedModels");
            w.Write(prj.FailedModels, "FailedModels");

            w.WriteObject(prj.Models, "ModelCollection");
            w.WriteObject(prj.ModelGroups, "ModelGroupCollection");
            w.WriteObject(prj.SharedModelReportSetting, "ReportSharedSettings");
            // Written unconditionally, unlike the read side, which reads it only after version 1.
            w.WriteObject(prj.Attachments, "Attachments");

        }

        /// <summary>
        /// Builds the summary stored as HeaderInfo, one newline-prefixed line per item plus a
        /// trailing newline. Total units is the sum of the three counts, so 3 passed, 1 failed and
        /// 2 not analysed give Total Units:6. The date uses ToShortDateString, so its format
        /// follows the current culture.
        /// </summary>
        private static string BuildHeaderInfo(LorvaraCellBeamProject obj)
        {
            int PassedModels = obj.PassedModels;
            int FailedModels = obj.FailedModels;
            int NotAnalysedModels = obj.NotAnalysedModels;

            return "\nProject Name:" + obj.Name +
                    "\nClient:" + obj.ClientName +
                    "\nCompany:" + obj.CompanyName +
                    "\nDesign Code:" + obj.DesignCode.GetDeclaredName() +
                    "\nTotal Units:" + (PassedModels + FailedModels + NotAnalysedModels) +
                    "\nPassed Units:" + PassedModels +
                    "\nFailed Units:" + FailedModels +
                    "\nNot Analysed Units:" + NotAnalysedModels +
                    "\nLast Modified:" + LorvaraCellBeamDateTimeController.GetDateTime(obj.LastModified).ToShortDateString() +
                    "\n";
        }
    }
}
