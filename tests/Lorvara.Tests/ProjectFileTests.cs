/*
 * Tests that cellular-beam projects survive a save and reopen through the project file manager,
 * the legacy XML export and import, and a model-to-model copy, comparing models with the model
 * comparer. NewModel builds beams from the default templates and TempFile supplies unique scratch
 * paths. TwoBeamProject gives most tests the same two-beam project, with a changed span and one
 * point load on the first beam. The last test checks that a save which cannot write its target
 * leaves the project dirty and then clears the temp files it may leave.
 */
using System;
using System.IO;
using System.Linq;
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CellbeamSerialization;
using Lorvara.CellbeamXMLSerialization;
using Lorvara.CommonData.Output;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Serialization;
using Xunit;

namespace Lorvara.Tests
{
    public class ProjectFileTests
    {
        /// <summary>
        /// Shorthand for the serialization type passed to every project save and open below.
        /// </summary>
        private static readonly LorvaraSerializationManager.LorvaraSerializationType Xml = LorvaraSerializationManager.LorvaraSerializationType.Xml;
        /// <summary>
        /// One template manager is shared by every model NewModel builds.
        /// </summary>
        private static readonly LorvaraCellBeamDefaultTemplateManager Templates = new LorvaraCellBeamDefaultTemplateManager();

        /// <summary>
        /// A model from the default templates, as a host builds it: the surrogates are registered
        /// first, since the template is copied through them.
        /// </summary>
        internal static LorvaraSingleBeamModel NewModel(LorvaraCellBeamSingleBeamModelType type, string name)
        {
            LorvaraCellBeamSurrogateRegistry.Register();
            // FENVAVIA beams come from the non-composite floor template and every other type from
            // the composite one, all under BS5950 with the UK annex. For example,
            // NewModel(Cellbeam, "B1") copies FloorComposite.
            var model = new LorvaraCellBeamSingleBeamModelFactory(Templates).CreateNew(type == LorvaraCellBeamSingleBeamModelType.FENVAVIA
                ? LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite : LorvaraCellBeamSingleBeamModelTemplate.FloorComposite, type, LorvaraDesignCodeType.BS5950, LorvaraECAnnexType.UK, true);
            model.Name = name;
            return model;
        }

        internal static string TempFile(string extension)
        {
            // A fresh GUID per call keeps tests that run in parallel from sharing or deleting each
            // other's files.
            return Path.Combine(Path.GetTempPath(), Guid.NewGuid() + extension);
        }

        private static void AssertSameModels(LorvaraCellBeamProject expected, LorvaraCellBeamProject actual)
        {
            // Names are compared in order first, so a missing or reordered model fails here with a
            // readable message before the loop indexes actual.Models by position.
            Assert.Equal(expected.Models.Select(m => m.Name), actual.Models.Select(m => m.Name));
            for (int i = 0; i < expected.Models.Count; i++)
                Assert.True(LorvaraCellbeamModelComparer.Instance.Compare(expected.Models[i], actual.Models[i], out string summary), summary);
        }

        private static LorvaraCellBeamProject TwoBeamProject()
        {
            // The line break and the XML-special characters in the description check that text is
            // escaped on save and restored exactly.
            var project = new LorvaraCellBeamProject { Name = "Two beams", Description = "level 1\r\n<north> & south" };
            var first = NewModel(LorvaraCellBeamSingleBeamModelType.Cellbeam, "B1");
            // The span goes through the command manager rather than being set directly; the tests
            // later read 10500 back from the saved copies.
            LorvaraCellBeamCommandManager.Instance.CommandChangeSpan.Execute(first, 10500.0);
            first.CellBeam.AddAdditionalLoad(new LorvaraPointLoad { Value = 12000, Location = 2500, LoadSource = LorvaraLoadSource.Dead });
            project.AddNewModel(null, first);
            project.AddNewModel(null, NewModel(LorvaraCellBeamSingleBeamModelType.FENVAVIA, "B2"));
            return project;
        }

        [Fact]
        public void SavedProjectOpensEqualWithItsHeaderAndRefusesUnknownVersions()
        {
            var project = TwoBeamProject();
            // An attachment holding every byte value from 0 to 255 shows that binary data survives
            // unchanged.
            byte[] bytes = Enumerable.Range(0, 256).Select(i => (byte)i).ToArray();
            project.Attachments.Add(new LorvaraCellBeamAttachment { Name = "cxl", FileFormat = LorvaraCellBeamAttachment.LorvaraCellBeamAttachmentFileFormat.Bin, Data = bytes });
            project.Models[0].Output = new LorvaraCellBeamModelAnalysisResults();
            project.AddNewModelGroup("Level 1", null, out LorvaraCellBeamModelGroup folder);
            project.AddNewModelGroup("Grid A", folder, out LorvaraCellBeamModelGroup subFolder);
            // The subfolder gets the later time and its parent the earlier one, so a reader that
            // copied the last-read time onto the parent would fail the check below.
            subFolder.LastModified = new DateTime(2024, 6, 6);
            folder.LastModified = new DateTime(2020, 1, 1);
            string file = TempFile(".cbxx");
            var manager = new LorvaraCellBeamProjectFileManager();
            // The project is written once here; every later check reads this same file.
            manager.SaveProject(project, Xml, file);

            LorvaraCellBeamProject opened;
            LorvaraCellbeamFileInfo info;
            string upgradeLog;
            // A file that another program holds open for reading opens too.
            using (File.OpenRead(file))
                opened = manager.OpenProject(file, Xml, out info, out upgradeLog);
            // The header, version and build are read from the file on their own, apart from the
            // full open above.
            manager.GetProjectHeaderInfo(file, Xml, out string header, out string version, out string build);

            AssertSameModels(project, opened);
            Assert.Equal(10500, opened.Models[0].CellBeam.Span);
            Assert.Equal(project.Description, opened.Description);
            Assert.Equal(bytes, opened.Attachments[0].Data);
            // Results come back empty, for analysis to rebuild; until then their checks read as Unknown.
            Assert.Equal(new[] { LorvaraCellBeamOutputValueStatus.Unknown, LorvaraCellBeamOutputValueStatus.Unknown },
                new[] { opened.Models[0].Output.MinUF_ConcreteShear_ULS_Normal.Status, opened.Models[0].Output.MaxUF_VerticalShear_ULS_Normal().Status });
            // Each folder keeps its own time, not that of the last subfolder read.
            Assert.Equal(new[] { new DateTime(2020, 1, 1), new DateTime(2024, 6, 6) }, new[] { opened.ModelGroups[0].LastModified, opened.ModelGroups[0].SubModelGroups[0].LastModified });
            // A file at the current serialization version opens with an empty upgrade log.
            Assert.Equal("6.0", info.FileSerializationVersion);
            Assert.Equal("", upgradeLog);
            Assert.Equal(new[] { "10.3.1", "170" }, new[] { version, build });
            Assert.Contains("Project Name:Two beams", header);
            Assert.Contains("Total Units:2", header);
            // Enum values are stored and shown under their declared names, whatever aliases they have.
            Assert.Contains("Design Code:BS5950", header);
            Assert.Contains("<ModelBeamType>FENVAVIA</ModelBeamType>", File.ReadAllText(file));

            // Changing only the stored version tag to 2.0 is enough to make the open throw a
            // version exception.
            File.WriteAllText(file, File.ReadAllText(file).Replace("<Version>6.0</Version>", "<Version>2.0</Version>"));
            Assert.Throws<LorvaraCellBeamVersionException>(() => manager.OpenProject(file, Xml));
            Assert.False(LorvaraCellBeamProjectFileManager.IsXml(file));
            // The scratch file is removed only when every assertion above passes.
            File.Delete(file);
        }

        [Fact]
        public void CopyToGivesAnEqualModel()
        {
            var model = NewModel(LorvaraCellBeamSingleBeamModelType.Cellbeam, "B1");
            model.CellBeam.Span = 7200;
            // With the arguments 1 to 24, the check below reads 11 back as the construction left
            // end moment.
            model.CellBeam.SetSupportForcesAndMoments(1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24);
            // The copy target starts as a blank model, so every value checked below must come from
            // CopyTo.
            var copy = new LorvaraSingleBeamModel();

            model.CopyTo(copy);

            Assert.True(LorvaraCellbeamModelComparer.Instance.Compare(model, copy, out string summary), summary);
            Assert.Equal(7200, copy.CellBeam.Span);
            Assert.Equal(11, copy.CellBeam.LeftEndMoment_construction.Value);
            // The copy holds its own CellBeam instance, not a shared reference to the source's.
            Assert.NotSame(model.CellBeam, copy.CellBeam);
        }

        [Fact]
        public void LegacyXmlProjectExportsAndImports()
        {
            var project = TwoBeamProject();
            // The second beam is dropped so the legacy file holds a single model, which Single()
            // below relies on.
            project.Models.RemoveAt(1);
            project.Models[0].CellBeam.CellBeamAutomateOptions.Depth = 650;
            project.Models[0].CellBeam.SetSupportForcesAndMoments(1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24);
            string file = TempFile(".xml");
            // The legacy XML handler writes the file and the project file manager reads it back,
            // so the test crosses both code paths.
            LorvaraCellbeamXmlProjectHandler.Save(project, file);

            var imported = new LorvaraCellBeamProjectFileManager().ReadProjectFromXML(file);

            var expected = project.Models[0];
            var actual = imported.Models.Single();
            Assert.Equal(expected.Name, actual.Name);
            Assert.Equal(10500, actual.CellBeam.Span);
            // Profiles are compared by top section name and diameter, not through the model
            // comparer.
            Assert.Equal(expected.GetProfile().GetTopSecName(), actual.GetProfile().GetTopSecName());
            Assert.Equal(expected.GetProfile().Diameter, actual.GetProfile().Diameter);
            Assert.Equal(12000, ((LorvaraPointLoad)actual.CellBeam.Loads.Single()).Value);
            Assert.Equal(650, actual.CellBeam.CellBeamAutomateOptions.Depth);
            // Construction comes before the snow triples where the end forces are set.
            Assert.Equal(new[] { 10.0, 13, 16, 24 }, new[] { actual.CellBeam.HorizForce_construction.Value, actual.CellBeam.HorizForce_NoramlSnow.Value,
                actual.CellBeam.HorizForce_ExSnow.Value, actual.CellBeam.RightEndMoment_winddown.Value });
            File.Delete(file);
        }

        [Fact]
        public void SaveThatCannotPutTheFileInPlaceLeavesTheProjectUnsaved()
        {
            var project = TwoBeamProject();
            // The path is taken up by a directory, so the save cannot put a file there.
            string folder = TempFile("");
            Directory.CreateDirectory(folder);
            // A project that has never been saved starts out dirty.
            Assert.True(project.IsDirty);

            Assert.ThrowsAny<IOException>(() => new LorvaraCellBeamProjectFileManager().SaveProject(project, Xml, folder));

            // A failed save must not clear the dirty flag, or the unsaved changes would look
            // saved.
            Assert.True(project.IsDirty);
            // Temp files named after the target are removed so that failed runs do not pile them
            // up in the temp folder.
            foreach (string temp in Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(folder) + ".*.temp"))
                File.Delete(temp);
            Directory.Delete(folder);
        }
    }
}
