/*
 * Builds one project per project type, each holding two beam models made from the default
 * templates. It changes the span of one model through the shared span command, saves the project
 * as XML in the output folder and opens it again. For each reopened model it prints the file's
 * header details, exports the model to a temporary CBX-style file, prints that file and deletes
 * it.
 */
using System;
using System.IO;
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamCbxFileHandler;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamSerialization;
using Lorvara.Core.Enums;
using Lorvara.Serialization;

// The libraries used as a caller would: two beam models from the default templates, one changed
// through a command, saved as a project file, opened again and each model exported as CBX text.
// Usage: CbxxExample.exe [output folder]  (writes Example.cbxx and Example.usfx there)
internal static class Program
{
    private static readonly LorvaraSerializationManager.LorvaraSerializationType Xml = LorvaraSerializationManager.LorvaraSerializationType.Xml;

    private static int Main(string[] args)
    {
        // With no argument, output goes to the current directory; CreateDirectory does nothing if
        // the folder already exists.
        string folder = args.Length > 0 ? args[0] : Directory.GetCurrentDirectory();
        Directory.CreateDirectory(folder);
        LorvaraCellBeamSurrogateRegistry.Register();
        var factory = new LorvaraCellBeamSingleBeamModelFactory(new LorvaraCellBeamDefaultTemplateManager());

        foreach (var type in new[] { LorvaraCellBeamProjectType.Cellbeam, LorvaraCellBeamProjectType.FENVAVIA })
        {
            bool cellbeam = type == LorvaraCellBeamProjectType.Cellbeam;
            var project = new LorvaraCellBeamProject { Name = cellbeam ? "Example Cellbeam" : "Example FENVAVIA", ProjectType = type };
            for (int i = 1; i <= 2; i++)
            {
                var model = factory.CreateNew(cellbeam ? LorvaraCellBeamSingleBeamModelTemplate.FloorComposite : LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite,
                    cellbeam ? LorvaraCellBeamSingleBeamModelType.Cellbeam : LorvaraCellBeamSingleBeamModelType.FENVAVIA, LorvaraDesignCodeType.BS5950, LorvaraECAnnexType.UK, true);
                model.Name = "Beam " + i;
                project.AddNewModel(null, model);
            }
            // 9000.0 must stay a double literal, because the span command unboxes its parameter
            // with a double cast and a boxed int would throw InvalidCastException.
            LorvaraCellBeamCommandManager.Instance.CommandChangeSpan.Execute(project.Models[1], 9000.0);

            string file = Path.Combine(folder, "Example" + (cellbeam ? ".cbxx" : ".usfx"));
            var manager = new LorvaraCellBeamProjectFileManager();
            manager.SaveProject(project, Xml, file);

            var opened = manager.OpenProject(file, Xml);
            manager.GetProjectHeaderInfo(file, Xml, out string header, out string version, out string build);
            Console.WriteLine("== " + file + " (version " + version + ", build " + build + ")");
            Console.WriteLine(header);
            foreach (var model in opened.Models)
            {
                // A fresh GUID name keeps each model's export from overwriting another in the
                // shared temp folder.
                string temp = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
                new LorvaraCellBeamCbxFileExportHandler().WriteBeamModelData(temp, model, "");
                // The export is called with the path minus its extension and is read back with
                // .cbx or .fenvavia appended, to match the project type.
                temp += cellbeam ? ".cbx" : ".fenvavia";
                Console.WriteLine("-- " + model.Name + ", span " + model.CellBeam.Span + " mm");
                Console.WriteLine(File.ReadAllText(temp));
                File.Delete(temp);
            }
        }
        return 0;
    }
}
