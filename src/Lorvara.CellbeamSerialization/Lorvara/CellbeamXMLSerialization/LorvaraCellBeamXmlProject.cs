/*
 * Converts a CellBeam project to and from a flat object graph that XmlSerializer can write and
 * read. Save stamps the writing application's version, build and scope from LorvaraCellBeamVersion
 * and copies the project details onto attributes. It then converts each model group through
 * LorvaraCellBeamXmlGroup and each ungrouped model through the export handler. Load reverses this:
 * it records the file's build in a static field, copies the details back, loads groups, then adds
 * the ungrouped models. The handler class wraps both directions around a file path, and suspends
 * the project's indexing while loading.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core;
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;

namespace Lorvara.CellbeamXMLSerialization
{
    /// <summary>
    /// XmlInclude lets XmlSerializer recognise these two load types when they occur inside the
    /// serialized graph.
    /// </summary>
    [XmlInclude(typeof(LorvaraXmlPointLoad))]
    [XmlInclude(typeof(LorvaraXmlDistributedLoad))]
    [XmlType("Project")]
    public class LorvaraCellBeamXmlProject
    {
        #region Fields

        /// <summary>
        /// These three attributes describe the application that wrote the file, not the project;
        /// Save fills them from LorvaraCellBeamVersion.
        /// </summary>
        [XmlAttribute]
        public string CellbeamVer;
        [XmlAttribute]
        public string Build;
        [XmlAttribute]
        public LorvaraCellBeamWorkingScope WorkingScope;

        [XmlAttribute]
        public string Name;
        [XmlAttribute]
        public string Description;
        [XmlAttribute]
        public string CompanyName;
        [XmlAttribute]
        public string ClientName;
        [XmlAttribute]
        public string Reference;
        [XmlAttribute]
        public string JobNo;
        [XmlAttribute]
        public string Engineer;
        [XmlAttribute]
        public Core.Enums.LorvaraDesignCodeType DesignCode;
        [XmlAttribute]
        public Core.Enums.LorvaraECAnnexType ECAnnexType;
        [XmlAttribute]
        public Core.Enums.LorvaraCellBeamProjectType ProjectType;

        /// <summary>
        /// Both the array element and each item are named Groups.
        /// </summary>
        [XmlArray]
        [XmlArrayItem(typeof(LorvaraCellBeamXmlGroup), ElementName = "Groups")]
        public List<LorvaraCellBeamXmlGroup> Groups = new List<LorvaraCellBeamXmlGroup>();

        /// <summary>
        /// Serialized as an array even without XmlArray, with items named Models; grouped models
        /// are written inside their group instead.
        /// </summary>
        [XmlArrayItem(typeof(LorvaraCellBeamXmlModel), ElementName = "Models")] // Only models not in a group!!
        public List<LorvaraCellBeamXmlModel> Models = new List<LorvaraCellBeamXmlModel>();

        /// <summary>
        /// XmlSerializer ignores static fields, so this is never written. Each Load overwrites it,
        /// so it holds the build of the most recently loaded file and stays null until a Load runs.
        /// </summary>
        internal static string ProjectBuildNO = null;
        #endregion // Fields
        #region Methods (save, load)

        /// <summary>
        /// Groups and Models are appended to, not cleared, so this expects a fresh instance, as the
        /// handler creates.
        /// </summary>
        public void Save(LorvaraCellBeamProject project)
        {
            CellbeamVer = LorvaraCellBeamVersion.VERSION;
            // Must match the BuildNo checks in the update helper and file manager, or every freshly
            // saved file would be treated as outdated on reopen.
            Build = LorvaraCellBeamVersion.BuildNo;
            WorkingScope = LorvaraCellBeamVersion.WorkingScope;
            Name = project.Name;
            string des, cName, clName, r, j, e;
            Core.Enums.LorvaraDesignCodeType dc;
            Core.Enums.LorvaraECAnnexType ea;
            // The out values arrive in this order: description, company, client, reference, job
            // number, engineer, design code, annex.
            project.GetProjectDetails(out des, out cName, out clName, out r, out j, out e, out dc, out ea);
            Description = des;
            CompanyName = cName;
            ClientName = clName;
            Reference = r;
            JobNo = j;
            Engineer = e;
            DesignCode = dc;
            ECAnnexType = ea;
            ProjectType = project.ProjectType;
            // save groups and models
            if (project.ModelGroups != null && project.ModelGroups.Count > 0)
            {
                for (int i = 0; i < project.ModelGroups.Count; i++)
                {
                    LorvaraCellBeamXmlGroup xGroup = new LorvaraCellBeamXmlGroup();
                    xGroup.Save(project, project.ModelGroups[i]);
                    Groups.Add(xGroup);
                }
            }

            // save models independent of group
            LorvaraSingleBeamModel[] singleModels;
            // Passing null as the group returns the models that belong to no group.
            project.GetModelsInGroup(null, out singleModels);
            if (singleModels != null)
            {
                foreach (var model in singleModels)
                {
                    var xmlModel = LorvaraCellBeamXmlModelExportHandler.Instance.WriteBeamModelData(model);
                    Models.Add(xmlModel);
                }
            }
        }

        public void Load(LorvaraCellBeamProject project)
        {
            // Set before any project data is applied, so it reflects this file even if a later
            // step throws.
            ProjectBuildNO = Build;
            project.Name = Name;
            project.Description = Description;
            project.CompanyName = CompanyName;
            project.ClientName = ClientName;
            project.Reference = Reference;
            project.JobNo = JobNo;
            project.Engineer = Engineer;
            project.DesignCode = DesignCode;
            project.ECAnnexType = ECAnnexType;
            project.ProjectType = ProjectType;
            // Groups are restored before the ungrouped models are added.
            LoadGroups(project, Groups);
            if (Models != null)
            {
                foreach (var cModel in Models)
                {
                    var model = LorvaraCellBeamXmlModelImportHandler.Instance.ReadBeamModelData(cModel);
                    // A null group adds the model outside any group, matching how Save collected
                    // it.
                    project.AddNewModel(null, model);
                }

            }
        }
        /// <summary>
        /// Does nothing for a null or empty list. Each group loads itself with a null parent,
        /// passing itself as the data.
        /// </summary>
        private void LoadGroups(LorvaraCellBeamProject project, List<LorvaraCellBeamXmlGroup> groups)
        {
            if (groups != null && groups.Count > 0)
            {
                for (int i = 0; i < groups.Count; i++)
                {
                    groups[i].Load(project, null, groups[i]);
                }
            }
        }
        #endregion // Methods (save, load)
    }

    public class LorvaraCellbeamXmlProjectHandler
    {
        #region Methods

        [Obsolete("Not used in V9.0")]
        public static void Save(LorvaraCellBeamProject project, string saveTo)
        {
            // Save using XmlSerializer
            try
            {
                XmlSerializer serializer = new XmlSerializer(typeof(LorvaraCellBeamXmlProject));
                // StreamWriter creates the file or overwrites an existing one at saveTo.
                using (System.IO.TextWriter writer = new StreamWriter(saveTo))
                {
                    var projectToBeSaved = new LorvaraCellBeamXmlProject();
                    projectToBeSaved.Save(project);
                    serializer.Serialize(writer, projectToBeSaved);
                    writer.Close();
                }
            }
            catch (Exception err)
            {
                throw err;
            }
        }

        [Obsolete("Used in this version to only allow importing V8.0 (B60-B70) xml format")]
        public static void Load(LorvaraCellBeamProject project, string loadFrom)
        {
            // The flag is raised inside the try so that the finally block clears it even when
            // opening or deserializing fails.
            try
            {
                // Tell the serializer not to set object's index
                LorvaraCellBeamProject.SuspendIndex = true;

                XmlSerializer serializer = new XmlSerializer(typeof(LorvaraCellBeamXmlProject));
                using (System.IO.StreamReader reader = new System.IO.StreamReader(loadFrom))
                {
                    // Deserialize expects a root Project element and throws on other content.
                    var projectData = (LorvaraCellBeamXmlProject)serializer.Deserialize(reader);
                    projectData.Load(project);

                    reader.Close();
                }
            }
            catch (Exception err)
            {
                throw err;
            }
            finally
            {
                // Tell the serializer it's now fine to set object's index
                LorvaraCellBeamProject.SuspendIndex = false;
            }
        }
        #endregion // Methods
    }
}
