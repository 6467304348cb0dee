/*
 * Builds single-beam models, exports each through the CBX export handler, imports the file into a
 * fresh model of the same type and compares the two beams. Loaded makes the shared starting model.
 * ExportAndImport writes it to a temp path, reads back path plus the given extension while
 * answering Yes to every prompt, and then deletes the file. AssertSameBeam compares the span,
 * profile, slab, deck, studs, loads, end forces and restraints. The tests vary the thread culture,
 * the model type, the cell count, the target folder and the transverse beams.
 */
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamCbxFileHandler;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Xunit;

namespace Lorvara.Tests
{
    public class CbxTests
    {
        /// <summary>
        /// Builds the starting model: a 9600 span with reset stud spacing, a 12000 dead point load
        /// at 2500, a live UDL of 4 from 1000 to 6000, and 24 support values. AssertSameBeam checks
        /// the imported model against these same literals.
        /// </summary>
        private static LorvaraSingleBeamModel Loaded(LorvaraCellBeamSingleBeamModelType type)
        {
            var model = ProjectFileTests.NewModel(type, "B1");
            LorvaraCellBeamCommandManager.Instance.CommandChangeSpan.Execute(model, 9600.0);
            LorvaraCellBeamCommandManager.Instance.CommandResetStudSpacing.Execute(model, null);
            // A floor beam takes no wind or minimum-dead combinations: the import would tell the user.
            for (int i = model.LoadCases.Count - 1; i >= 0; i--)
            {
                // The loop runs from the last case down, so removing index i does not shift the
                // cases still to be checked.
                var comb = (LorvaraLoadCombination)model.LoadCases[i].LoadCombination;
                if (comb.SafetyPartialWindDownFactor != 0 || comb.SafetyPartialWindUpFactor != 0 || comb.UseMinDeadLoad)
                    LorvaraCellBeamCommandManager.Instance.CommandRemoveLoadComb.Execute(model, i);
            }
            model.CellBeam.AddAdditionalLoad(new LorvaraPointLoad { Value = 12000, Location = 2500, LoadSource = LorvaraLoadSource.Dead });
            model.CellBeam.AddAdditionalLoad(new LorvaraDistributedLoad { Value1 = 4, Value2 = 4, Location1 = 1000, Location2 = 6000, LoadSource = LorvaraLoadSource.Live });
            model.CellBeam.SetSupportForcesAndMoments(1000, 2e6, 3e6, 4000, 5e6, 6e6, 7000, 8e6, 9e6, 0, 0, 0,
                13000, 14e6, 15e6, 0, 0, 0, 19000, 20e6, 21e6, 22000, 23e6, 24e6);
            return model;
        }

        /// <summary>
        /// Exports the model as the program does, then imports the file into a fresh model of the
        /// same kind, answering every prompt with yes (and noting it in prompts).
        /// </summary>
        private static LorvaraSingleBeamModel ExportAndImport(LorvaraSingleBeamModel model, string extension, List<string> prompts = null)
        {
            // The export writes to this base path and the import reads path plus extension, so the
            // extension passed in has to match the suffix the export adds for the model type.
            string path = ProjectFileTests.TempFile("");
            new LorvaraCellBeamCbxFileExportHandler().WriteBeamModelData(path, model, "");
            var fresh = ProjectFileTests.NewModel(model.ModelBeamType, "fresh");
            // The callback adds each prompt's text to the list when one was passed and always
            // answers Yes, so the import never waits on a dialog.
            new LorvaraCellBeamCbxFileImportHandler().SetBeamModelData(path + extension, fresh, (id, text, title, buttons, icon) => { prompts?.Add(text); return DialogResult.Yes; });
            File.Delete(path + extension);
            return fresh;
        }

        /// <summary>
        /// The file holds single-precision values in m and kN, so values are compared to 0.01 mm.
        /// </summary>
        private static void AssertNear(double[] expected, double[] actual)
        {
            // Both sequences are rounded to two decimals and must also match in length. For
            // example, 9600.004 and 9599.996 both round to 9600.00 and pass.
            Assert.Equal(expected.Select(v => System.Math.Round(v, 2)), actual.Select(v => System.Math.Round(v, 2)));
        }

        /// <summary>
        /// Uses reflection to read Value from every public property of type LorvaraPointLoad. Both
        /// beams are read through the same type, so the two arrays line up property by property. A
        /// null property throws on its Value.
        /// </summary>
        private static double[] EndForces(LorvaraBeamElement beam)
        {
            return typeof(LorvaraBeamElement).GetProperties().Where(p => p.PropertyType == typeof(LorvaraPointLoad))
                .Select(p => ((LorvaraPointLoad)p.GetValue(beam)).Value).ToArray();
        }

        private static void AssertSameBeam(LorvaraSingleBeamModel x, LorvaraSingleBeamModel y)
        {
            AssertNear(new[] { x.CellBeam.Span }, new[] { y.CellBeam.Span });
            var px = x.GetProfile();
            var py = y.GetProfile();
            int n = px.ActualWebOpeningTotalNumber;
            // Diameter and Spacing are compared only when x has openings. When n is zero both
            // sides hold 0, though y's opening count is still compared with n.
            Assert.Equal(new object[] { px.GetTopSecName(), px.GetBotSecName(), n, n == 0 ? 0 : px.Diameter, n == 0 ? 0 : px.Spacing },
                new object[] { py.GetTopSecName(), py.GetBotSecName(), py.ActualWebOpeningTotalNumber, n == 0 ? 0 : py.Diameter, n == 0 ? 0 : py.Spacing });
            var sx = (LorvaraConcreteSlabBase)x.SlabDetails;
            var sy = (LorvaraConcreteSlabBase)y.SlabDetails;
            Assert.Equal(new object[] { sx.SlabType, sx.OverAllDepth, sx.ConcreteType, sx.MeshArea }, new object[] { sy.SlabType, sy.OverAllDepth, sy.ConcreteType, sy.MeshArea });
            Assert.Equal(x.GetDeckSlab().Deck.Name, y.GetDeckSlab().Deck.Name);
            var tx = x.CellBeam.StudArrangement;
            var ty = y.CellBeam.StudArrangement;
            Assert.Equal(tx == null, ty == null);
            if (tx != null)
                Assert.Equal(new object[] { tx.Type, tx.Diameter, tx.Height, tx.NumberInTroughOrGroup }, new object[] { ty.Type, ty.Diameter, ty.Height, ty.NumberInTroughOrGroup });
            Assert.Equal(x.CellBeam.Loads.Select(l => l.LoadSource.Id), y.CellBeam.Loads.Select(l => l.LoadSource.Id));
            // Loads[0] and Loads[1] are cast, so the import has to keep the point load first, as
            // Loaded added it.
            var point = (LorvaraPointLoad)y.CellBeam.Loads[0];
            var udl = (LorvaraDistributedLoad)y.CellBeam.Loads[1];
            // These values are compared exactly against Loaded's literals rather than rounded
            // against x.
            Assert.Equal(new[] { 12000.0, 2500, 4, 4, 1000, 6000 }, new[] { point.Value, point.Location, udl.Value1, udl.Value2, udl.Location1, udl.Location2 });
            // The end forces of every load (no construction or exceptional snow ones: the file has none).
            AssertNear(EndForces(x.CellBeam), EndForces(y.CellBeam));
            // 13000 is the thirteenth argument that Loaded passed to SetSupportForcesAndMoments.
            Assert.Equal(13000, y.CellBeam.HorizForce_NoramlSnow.Value);
            var rx = x.CellBeam.Restraints;
            var ry = y.CellBeam.Restraints;
            Assert.Equal(new object[] { rx.TopType, rx.BottomType, rx.DefaultTopSpacing, rx.DefaultBottomSpacing }, new object[] { ry.TopType, ry.BottomType, ry.DefaultTopSpacing, ry.DefaultBottomSpacing });
        }

        [Fact]
        public void CellbeamModelComesBackFromCbxUnderADecimalCommaCulture()
        {
            var culture = Thread.CurrentThread.CurrentCulture;
            // de-DE writes decimals with a comma. The finally block restores the thread's culture
            // so that later tests on this thread keep the original culture.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                var model = Loaded(LorvaraCellBeamSingleBeamModelType.Cellbeam);
                AssertSameBeam(model, ExportAndImport(model, ".cbx"));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void FenvaviaModelComesBackFromItsText()
        {
            var model = Loaded(LorvaraCellBeamSingleBeamModelType.FENVAVIA);
            AssertSameBeam(model, ExportAndImport(model, ".fenvavia"));
        }

        [Fact]
        public void BeamWithNoCellsComesBack()
        {
            var model = Loaded(LorvaraCellBeamSingleBeamModelType.Cellbeam);
            // Zero cells takes the n == 0 branch of AssertSameBeam, where diameter and spacing are
            // not compared.
            LorvaraCellBeamCommandManager.Instance.CommandChangeCellsNumber.Execute(model, 0);
            Assert.Equal(0, model.GetProfile().ActualWebOpeningTotalNumber);
            AssertSameBeam(model, ExportAndImport(model, ".cbx"));
        }

        [Fact]
        public void ExportIntoAFolderThatDoesNotExistThrowsTheWritersFailure()
        {
            var model = Loaded(LorvaraCellBeamSingleBeamModelType.Cellbeam);
            string path = Path.Combine(ProjectFileTests.TempFile(""), "B1");
            var ex = Assert.Throws<LorvaraCellBeamAppException>(() => new LorvaraCellBeamCbxFileExportHandler().WriteBeamModelData(path, model, ""));
            // Only the start of the message is checked, and it must name the given path with .cbx
            // appended.
            Assert.StartsWith("Failed to write the data file " + path + ".cbx", ex.Message);
        }

        [Fact]
        public void StudZonesEndingAtATransverseBeamComeBackWithNoPrompt()
        {
            var model = Loaded(LorvaraCellBeamSingleBeamModelType.Cellbeam);
            // A single transverse beam at 3600 on both sides makes the first stud zone end at
            // 3600.
            LorvaraCellBeamCommandManager.Instance.CommandChangeTransverseBeams.Execute(model, new[] { new LorvaraTransverseBeam(50, 3600, LorvaraBeamSides.Both) });
            Assert.Equal(3600, model.CellBeam.StudArrangement.ZoneLengths[0]);
            var prompts = new List<string>();

            var fresh = ExportAndImport(model, ".cbx", prompts);

            // The import must accept the zone lengths without asking anything and must return them
            // unchanged.
            Assert.Empty(prompts);
            Assert.Equal(model.CellBeam.StudArrangement.ZoneLengths, fresh.CellBeam.StudArrangement.ZoneLengths);
        }
    }
}
