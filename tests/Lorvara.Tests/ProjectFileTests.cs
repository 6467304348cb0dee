using System;
using System.IO;
using System.Linq;
using System.Text;
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamSerialization;
using Lorvara.Core.Enums;
using Lorvara.Serialization;
using Xunit;

namespace Lorvara.Tests
{
    public class ProjectFileTests
    {
        internal static readonly LorvaraCellBeamDefaultTemplateManager Templates = new LorvaraCellBeamDefaultTemplateManager();

        internal static LorvaraSingleBeamModel NewModel(LorvaraCellBeamSingleBeamModelType type, LorvaraDesignCodeType code = LorvaraDesignCodeType.BS5950)
        {
            LorvaraCellBeamSurrogateRegistry.Register();
            return new LorvaraCellBeamSingleBeamModelFactory(Templates).CreateNew(LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                type, code, LorvaraECAnnexType.UK, true);
        }

        [Fact]
        public void SavedProjectOpensEqual()
        {
            var project = new LorvaraCellBeamProject { Name = "Two beams", Description = "first\r\nsecond" };
            var a = NewModel(LorvaraCellBeamSingleBeamModelType.Cellbeam);
            a.Name = "B1";
            a.CellBeam.Span = 9000;
            var b = NewModel(LorvaraCellBeamSingleBeamModelType.Cellbeam);
            b.Name = "B2";
            project.AddNewModel(null, a);
            project.AddNewModel(null, b);
            string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".cbxx");
            var manager = new LorvaraCellBeamProjectFileManager();
            manager.SaveProject(project, LorvaraSerializationManager.LorvaraSerializationType.Xml, file);

            var opened = manager.OpenProject(file, LorvaraSerializationManager.LorvaraSerializationType.Xml);

            Assert.Equal(new[] { "B1", "B2" }, opened.Models.Select(m => m.Name));
            Assert.Equal(9000, opened.Models[0].CellBeam.Span);
            Assert.True(LorvaraCellbeamModelComparer.Instance.Compare(a, opened.Models[0], out string summary), summary);
            Assert.True(LorvaraCellbeamModelComparer.Instance.Compare(b, opened.Models[1], out summary), summary);
            File.Delete(file);
        }
    }
}
