/*
 * Drives the command manager, the load-case builders and the EC combination factory on models made
 * from templates. The tests check the combinations and partial factors that each code and annex
 * gives, the data groups each command family reports, and how slab openings, transverse beams,
 * precast units and fire design change the loads and combinations. NewModel makes Cellbeam models
 * through the factory. The two Factors helpers turn each combination into six factors in a fixed
 * order, so that whole tables compare in a single assertion. AssertResult checks the group a
 * command reports and the first of its other affected groups.
 */
using System.Linq;
using Lorvara.BeamConfigurations;
using Lorvara.BeamConfigurations.LoadCaseBuilders;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.BeamModelCommands.ModelCommands.Profile;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;
using Lorvara.Engineering.Eurocode;
using Xunit;
using G = Lorvara.BeamModelCommands.ModelCommands.LorvaraCellBeamModelDataGroups;
using T = Lorvara.Core.Enums.LorvaraCellBeamSingleBeamModelTemplate;

namespace Lorvara.Tests
{
    public class CommandTests
    {
        static LorvaraCellBeamCommandManager Commands => LorvaraCellBeamCommandManager.Instance;

        /// <summary>
        /// Makes a Cellbeam model from a template under the given code, with the final factory
        /// argument false. The annex defaults to UK, which the EC factor tables in
        /// TemplateModelsGiveTheLoadCasesOfTheirCode and the uk model assume.
        /// </summary>
        static LorvaraSingleBeamModel NewModel(T template, LorvaraDesignCodeType code, LorvaraECAnnexType annex = LorvaraECAnnexType.UK)
        {
            Assert.NotNull(Commands);
            return new LorvaraCellBeamSingleBeamModelFactory(LorvaraCellBeamModelCommand.Templates)
                .CreateNew(template, LorvaraCellBeamSingleBeamModelType.Cellbeam, code, annex, false);
        }

        /// <summary>
        /// Gives one row per combination, in the order GetLoadCombs returns them.
        /// </summary>
        static double[][] Factors(LorvaraSingleBeamModel model) => model.GetLoadCombs().Select(Factors).ToArray();

        // dead, superimposed dead, live, normal snow, wind down, wind up
        static double[] Factors(LorvaraLoadCombination c) => new[] { c.SafetyPartialDeadFactor, c.SafetyPartialSuperDeadFactor,
            c.SafetyPartialLiveFactor, c.SafetyPartialNormalSnowFactor, c.SafetyPartialWindDownFactor, c.SafetyPartialWindUpFactor };

        /// <summary>
        /// Returns a point load's Value or a distributed load's Value1. Any other load type throws
        /// InvalidCastException.
        /// </summary>
        static double Value(ILorvaraLoadBase l) => l is LorvaraPointLoad p ? p.Value : ((LorvaraDistributedLoad)l).Value1;

        static void AssertResult(LorvaraCellBeamCommandResults result, G group, params G[] others)
        {
            Assert.Equal(group, result.DataGroup);
            // Take compares only the first others.Length groups, so extra groups reported after
            // them still pass. Reporting fewer groups than expected fails, because the arrays then
            // differ in length.
            Assert.Equal(others, result.OtherAffectedGroups.Take(others.Length).ToArray());
        }

        [Fact]
        public void TemplateModelsGiveTheLoadCasesOfTheirCode()
        {
            var bs = NewModel(T.FloorComposite, LorvaraDesignCodeType.BS5950);
            var ec = NewModel(T.FloorComposite, LorvaraDesignCodeType.EC);

            Assert.Equal(new[] { 1, 2, 3 }, bs.LoadCases.Select(c => c.CombNo));
            // Each row follows the order in Factors. The first BS row has 1.4 dead and
            // superimposed dead with 1.6 live, and the second row is the fire case with live at
            // 0.5.
            Assert.Equal(new[] { new[] { 1.4, 1.4, 1.6, 0, 0, 0 }, new[] { 1, 1, 0.5, 0, 0, 0.0 }, new[] { 1, 1, 1, 0, 0, 0.0 } }, Factors(bs));
            Assert.Equal(LorvaraDesignSituation.Fire, bs.GetLoadCombs()[1].DesignSituation);
            // UK annex, category A: 6.10a and 6.10b, fire with psi1, characteristic SLS.
            Assert.Equal(new[] { "EN1990 6.10a", "EN1990 6.10b", "EN1990 6.11b fire", "EN1990 6.14b" }, ec.LoadCases.Select(c => c.CombName));
            // The EC rows are rounded to six places because products such as 1.5 × 0.7 give
            // 1.0499999999999998 in double, not 1.05.
            Assert.Equal(new[] { new[] { 1.35, 1.35, 1.05, 0, 0, 0 }, new[] { 1.25, 1.25, 1.5, 0, 0, 0 }, new[] { 1, 1, 0.5, 0, 0, 0.0 }, new[] { 1, 1, 1, 0, 0, 0.0 } },
                Factors(ec).Select(f => f.Select(v => System.Math.Round(v, 6)).ToArray()));

            // The studs of a decking slab spanning onto the beam sit at the deck's trough spacing.
            Assert.Equal(LorvaraSlabType.ConcreteDecking, ec.SlabDetails.SlabType);
            // Every stud spacing must equal the trough spacing. An empty spacing list would also
            // pass Assert.All.
            Assert.All(ec.CellBeam.StudArrangement.Spacings, s => Assert.Equal(ec.GetTroughSpacing(), s));

            // A load-case builder factors the live loads by the combination of its code.
            foreach (var model in new[] { bs, ec })
            {
                // The unfactored set uses the overload without a combination, and the factored set
                // uses the same situation with the first combination.
                var plain = LorvaraCellBeamNormalOrFireLoadBuilder.Instance.ConstructLoads("plain", LorvaraCellBeamLoadingSituation.Overview_VMinLoad, model, true);
                var comb = model.GetLoadCombs()[0];
                var factored = LorvaraCellBeamNormalOrFireLoadBuilder.Instance.ConstructLoads("uls", LorvaraCellBeamLoadingSituation.Overview_VMinLoad, model, comb, true);
                // These are the indices of the live loads in the plain set. The factored set is
                // read at the same indices, so both calls must emit their loads in the same order.
                var live = plain.GetLoads().Select((l, i) => i).Where(i => plain.GetLoads()[i].LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Live)).ToArray();
                Assert.NotEmpty(live);
                Assert.Contains(plain.GetLoads(), l => l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.DeckWeight) && Value(l) != 0);
                foreach (var i in live)
                    Assert.Equal(Value(plain.GetLoads()[i]) * comb.SafetyPartialLiveFactor, Value(factored.GetLoads()[i]), 9);
            }
        }

        [Fact]
        public void DesignCodeCommandReadsTheTemplatesTheManagerSets()
        {
            var model = NewModel(T.FloorComposite, LorvaraDesignCodeType.BS5950);

            // This command is expected to return null, while the commands in the next test return
            // a result that names data groups.
            Assert.Null(Commands.CommandChangeDesignCode.Execute(model, LorvaraDesignCodeType.EC));

            Assert.Equal(LorvaraDesignCodeType.EC, model.DesignCode);
            Assert.Equal(4, model.LoadCases.Count);
            Assert.Equal("EN1990 6.10a", model.LoadCases[0].CombName);
        }

        [Fact]
        public void EachCommandFamilyChangesItsPartOfTheModel()
        {
            var model = NewModel(T.FloorComposite, LorvaraDesignCodeType.BS5950);

            // General arrangement: a roof construction takes the roof template of its geometry.
            var ga = Commands.CommandChangeConstructionType;
            AssertResult(ga.Execute(model, LorvaraCellBeamConstructionType.Individual), G.GeneralArrangementData, G.BeamGeneralData);
            Assert.Equal(LorvaraCellBeamConstructionType.Individual, model.ConstructionType);
            Assert.Equal(T.RoofStandardRafter, model.Template);

            // Profile: the number of openings follows the spacing.
            var openings = model.GetProfile().GetWebOpeningCount();
            // Doubling the spacing limits the opening count. For example, 11 openings before
            // allows between 1 and 11 / 2 + 1 = 6 after.
            AssertResult(Commands.CommandChangeSpacing.Execute(model, model.GetProfile().Spacing * 2), G.ProfileData, G.RestraintsData);
            Assert.InRange(model.GetProfile().GetWebOpeningCount(), 1, openings / 2 + 1);
            // The vertical spacing command goes by its own value, not by the infill thickness.
            Assert.Equal(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningVertSpace, LorvaraCellBeamCommandChangeTrailOpeningVertSpace.KEY);

            // Restraints: a default spacing longer than the beam places none.
            model.CellBeam.Restraints.SetTopRestraintsNumber(0);
            // The count is cleared first, so the zero checked below comes from the auto-spacing
            // command given a spacing twice the profile length.
            model.CellBeam.Restraints.DefaultTopSpacing = model.GetProfile().Length * 2;
            AssertResult(Commands.CommandCalculateAutoRestraintsSpacing.Execute(model, "Top"), G.RestraintsData);
            Assert.Equal(0, model.CellBeam.Restraints.GetTopRestraintsNo());
            // A location past the beam refuses the whole edit and leaves the count.
            Assert.Throws<LorvaraCellBeamCommandException>(() => Commands.CommandSetRestraintData.Execute(model,
                new object[] { 3, new[] { 1000.0, 2000.0, 99999.0 }, new double[3], "Top" }));
            // Two valid locations came with the rejected 99999, yet the count is still zero, so
            // none of the three was applied.
            Assert.Equal(0, model.CellBeam.Restraints.GetTopRestraintsNo());

            // Direct loadings: a new point load may need infills, as a moved one does.
            AssertResult(Commands.CommandAddNewAdditionalPointLoad.Execute(model, new object[] { new object[] {
                LorvaraLoadSource.AdditionalDeadLoad, LorvaraLoadType.LT_Force, 2500.0, 10000.0 } }), G.DirectLoadingData, G.ProfileData);

            // Floor and roof loadings.
            AssertResult(Commands.CommandChangeConstructionLoad.Execute(model, 0.0015), G.FloorRoofLoadingData);
            Assert.Equal(0.0015, model.ConstructionLoad);

            // Load combinations: add one, set its factor, remove it.
            var count = model.LoadCases.Count;
            AssertResult(Commands.CommandAddNewLoadComb.Execute(model, null), G.LoadCombinationsData);
            // The new combination takes CombNo count + 1 and sits at index count; the next two
            // commands use that index. For example, three BS cases give CombNo 4 at index 3.
            Assert.Equal(count + 1, model.LoadCases.Last().CombNo);
            Commands.CommandLoadCombChangeDeadFactor.Execute(model, new object[] { count, 1.2 });
            Assert.Equal(1.2, model.LoadCases[count].GetComb().SafetyPartialDeadFactor);
            Commands.CommandRemoveLoadComb.Execute(model, count);
            Assert.Equal(count, model.LoadCases.Count);

            // Misc: under BS 5950 the fire live factor follows the building type.
            model = NewModel(T.FloorComposite, LorvaraDesignCodeType.BS5950);
            // The fresh BS model keeps the earlier edits out of this check. The warehouse setting
            // must leave exactly one fire combination, with live at 1.0.
            AssertResult(Commands.CommandChangeBuildingType.Execute(model, LorvaraBuildingType.Warehouse), G.MiscData, G.LoadCombinationsData);
            Assert.Equal(1.0, model.GetLoadCombs().Single(c => c.DesignSituation == LorvaraDesignSituation.Fire).SafetyPartialLiveFactor);
        }

        [Fact]
        public void AnOpeningBeyondTheLoadingStripDeductsNothing()
        {
            var model = NewModel(T.FloorComposite, LorvaraDesignCodeType.BS5950);
            model.Side1Perpendicular = true;
            double spacing = model.FloorSide1Spacing;
            var side1 = LorvaraSlabOpeningSide.Side1;
            // Replaces the openings on side 1 with one per y value, each at x 1000 with 3000 and a
            // quarter of the side spacing as its other values. It then returns the value of every
            // unfactored load.
            double[] Loads(params double[] y)
            {
                var x = y.Select(v => 1000.0).ToArray();
                Commands.CommandChangeSlabOpenings.Execute(model, new object[] { x, y, y.Select(v => 3000.0).ToArray(),
                    y.Select(v => spacing / 4).ToArray(), y.Select(v => side1).ToArray() });
                return LorvaraCellBeamNormalOrFireLoadBuilder.Instance.ConstructLoads("plain", LorvaraCellBeamLoadingSituation.Overview_VMinLoad, model, true)
                    .GetLoads().Select(Value).ToArray();
            }

            // An opening at y 0 changes the loads. A second opening added at 1.5 times the side
            // spacing must leave them exactly as the first opening alone gives them.
            var withOpening = Loads(0);
            Assert.NotEqual(Loads(), withOpening);
            Assert.Equal(withOpening, Loads(0, spacing * 1.5));
        }

        [Fact]
        public void ConstructionLoadClearedOnOneSideStaysOnTheOther()
        {
            var model = ProjectFileTests.NewModel(LorvaraCellBeamSingleBeamModelType.FENVAVIA, "B1");
            Commands.CommandChangeSide1Perpendicular.Execute(model, false);
            Commands.CommandChangeSide2Perpendicular.Execute(model, true);
            Commands.CommandChangeConstructionLoad.Execute(model, 0.0015);
            // Sets the given transverse beams, builds the construction loads for the unpropped
            // transverse-beam situation, and sums the values of the area construction force loads.
            double Construction(params LorvaraTransverseBeam[] beams)
            {
                Commands.CommandChangeTransverseBeams.Execute(model, beams);
                return LorvaraCellBeamConstructionUltimateLimitStateLoadBuilder.Instance.ConstructLoads("c",
                    LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan, model, true)
                    .GetLoads().Where(l => l.LoadSource == LorvaraLoadSource.AreaConstruction && l.LoadType == LorvaraLoadType.LT_Force).Sum(Value);
            }

            // Side 1 is the parallel side, whose construction load this situation clears; side 2 keeps its own.
            double side2 = Construction();
            // Only side 2 contributes, with half its spacing. For example, a spacing of 3000 gives
            // 0.0015 × 1500 = 2.25.
            Assert.Equal(0.0015 * model.FloorSide2Spacing / 2, side2, 9);
            Assert.Equal(side2, Construction(new LorvaraTransverseBeam { Location = 3000, Side = LorvaraBeamSides.Side1 }), 9);
        }

        [Fact]
        public void APrecastSolidSlabTakesTheStandardUnitOfItsDepth()
        {
            var model = NewModel(T.FloorComposite, LorvaraDesignCodeType.BS5950);

            Commands.CommandChangeSlabType.Execute(model, LorvaraSlabType.PCSolidUnit);
            Assert.Equal(75, model.GetPcuSlab().UnitDepth);
            Commands.CommandChangePCUnitDepth.Execute(model, 150.0);
            Assert.Equal(3.6, model.GetPcuSlab().UnitWeight);
            Commands.CommandChangePCStandard.Execute(model, true);
            // After the 150 edit, setting the standard flag to true must bring the depth back to
            // 75.
            Assert.Equal(75, model.GetPcuSlab().UnitDepth);
        }

        [Fact]
        public void FireDesignAddsTheFireCombinationOnce()
        {
            var model = NewModel(T.RoofStandardRafter, LorvaraDesignCodeType.EC);
            Assert.False(model.HasValidFireLoadComb());

            // Switching on, off and on again must leave exactly one fire combination, and the
            // numbering stays contiguous, so the last CombNo equals the count.
            Commands.CommandChangeFireDesign.Execute(model, true);
            Commands.CommandChangeFireDesign.Execute(model, false);
            Commands.CommandChangeFireDesign.Execute(model, true);

            Assert.Single(model.GetLoadCombs(), c => c.DesignSituation == LorvaraDesignSituation.Fire);
            Assert.Equal(model.LoadCases.Count, model.LoadCases.Last().CombNo);
        }

        [Fact]
        public void EcCombinationsFollowTheAnnex()
        {
            // The three models differ only in annex, and all three are set below to office
            // category B.
            var uk = NewModel(T.RoofStandardRafter, LorvaraDesignCodeType.EC);
            var ie = NewModel(T.RoofStandardRafter, LorvaraDesignCodeType.EC, LorvaraECAnnexType.Ireland);
            var nl = NewModel(T.RoofStandardRafter, LorvaraDesignCodeType.EC, LorvaraECAnnexType.Netherlands);
            foreach (var m in new[] { uk, ie, nl })
                m.Cat = LorvaraEC.LorvaraECCategoryOfLoadedArea.B_office;
            // Only the UK model is raised to 1200 m, above the 1000 m at which its snow psi0
            // changes.
            uk.Altitude = 1200;

            var f = LorvaraCellBeamECLoadCombFactory.Instance;
            // UK: 6.10a, 6.10b imposed and wind leading, uplift, then three SLS; psi0 0.7 imposed,
            // 0.5 wind, 0.7 snow above 1000 m.
            var ukCombs = f.ConstructLoadCombs(uk).Select(Factors).Select(r => r.Select(v => System.Math.Round(v, 6)).ToArray()).ToArray();
            Assert.Equal(7, ukCombs.Length);
            // Each accompanying factor is 1.5 × psi0: imposed 1.5 × 0.7 = 1.05, snow 1.5 × 0.7 =
            // 1.05 and wind 1.5 × 0.5 = 0.75.
            Assert.Equal(new[] { 1.35, 1.35, 1.05, 1.05, 0.75, 0 }, ukCombs[0]);
            Assert.Equal(new[] { 1.25, 1.25, 1.05, 1.05, 1.5, 0 }, ukCombs[2]);
            // The uplift row holds only dead at 1.0 and wind up at 1.5.
            Assert.Equal(new[] { 1.0, 0, 0, 0, 0, 1.5 }, ukCombs[3]);
            // Ireland: expression 6.10 with the recommended psi0 (wind 0.6).
            var ieCombs = f.ConstructLoadCombs(ie);
            Assert.Equal(6, ieCombs.Length);
            // Wind is 1.5 × 0.6 = 0.9 and snow is 1.5 × 0.5 = 0.75, with live leading at 1.5.
            Assert.Equal(new[] { 1.35, 1.35, 1.5, 0.75, 0.9, 0 }, Factors(ieCombs[0]).Select(v => System.Math.Round(v, 6)));
            // Netherlands: 6.10b at 1.2, psi0 0.5 for offices and 0 for wind and snow.
            var nlCombs = f.ConstructLoadCombs(nl);
            // Live is 1.5 × 0.5 = 0.75, and wind and snow are zero because their psi0 is 0.
            Assert.Equal(new[] { 1.35, 1.35, 0.75, 0, 0, 0 }, Factors(nlCombs[0]).Select(v => System.Math.Round(v, 6)));
            // These two rows are compared without rounding, so their factors must come out exact
            // in double.
            Assert.Equal(new[] { 1.2, 1.2, 1.5, 0, 0, 0 }, Factors(nlCombs[1]));
            Assert.Equal(new[] { 1.2, 1.2, 0.75, 0, 1.5, 0 }, Factors(nlCombs[2]));
            // The fourth row uses minimum dead load, and every row from index 4 on is
            // serviceability.
            Assert.True(nlCombs[3].UseMinDeadLoad);
            Assert.All(nlCombs.Skip(4), c => Assert.Equal(LorvaraLimitState.Serviceability, c.LimitState));
        }
    }
}
