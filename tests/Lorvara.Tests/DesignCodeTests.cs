/*
 * Checks each design code's numbers against the standards the comments cite. The Code helper picks
 * BS 5950 or the Eurocode under a given annex. Each test then compares steel design strength,
 * imposed-load reduction, concrete strengths, shear resistance and restraint spacing with
 * hand-worked values.
 */
using System;
using System.Linq;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CommonData.Output;
using Lorvara.Core.Enums;
using Lorvara.Engineering;
using Lorvara.Engineering.Eurocode;
using Xunit;
using static Lorvara.Engineering.Eurocode.LorvaraEC;

namespace Lorvara.Tests
{
    public class DesignCodeTests
    {
        /// <summary>
        /// "BS" gives BS 5950 under the UK annex, "UK" the Eurocode under the UK annex, and any
        /// other string, here "NL", the Eurocode under the Netherlands annex.
        /// </summary>
        private static LorvaraDesignCodeBase Code(string code)
        {
            return code == "BS" ? LorvaraDesignCodeBase.GetCode(LorvaraDesignCodeType.BS5950, LorvaraECAnnexType.UK)
                : LorvaraDesignCodeBase.GetCode(LorvaraDesignCodeType.EC, code == "UK" ? LorvaraECAnnexType.UK : LorvaraECAnnexType.Netherlands);
        }

        // BS 5950-1 Table 9; EN 10025 ReH under the UK annex; EN 1993-1-1 Table 3.1 otherwise.
        [Theory]
        [InlineData("BS", "S275", 16, 275, false)]
        [InlineData("BS", "S355", 63, 335, false)]
        [InlineData("BS", "S460", 90, 400, false)]
        [InlineData("BS", "S275", 200, 225, true)]
        [InlineData("UK", "S355", 70, 325, false)]
        [InlineData("NL", "S275", 20, 275, false)]
        [InlineData("BS", "300", 10, 300, true)]
        public void DesignStrengthByGradeAndThickness(string code, string grade, double thk, double py, bool fails)
        {
            SteelGrade g;
            Assert.True(SteelGrade.TryParse(grade, out g));
            // The flag starts false, and the test expects CalcPy to set it only in rows marked
            // true; a strength is still returned there, 225 for 200 mm S275 and 300 for the bare
            // "300" grade.
            bool fail = false;
            Assert.Equal(py, Code(code).CalcPy(g, thk, ref fail));
            Assert.Equal(fails, fail);
        }

        [Fact]
        public void ImposedLoadReductionByArea()
        {
            // BS 6399-1: 5 % per 50 m², at most 25 %; the UK annex NA.2.6 gives the same.
            Assert.Equal(0.973, LorvaraBS5950.Instance.CalcImposedReductionFactor(27), 3);
            Assert.Equal(0.75, LorvaraBS5950.Instance.CalcImposedReductionFactor(400), 3);
            Assert.Equal(0.9, LorvaraEC.Instance(LorvaraECAnnexType.UK).CalcImposedReductionFactor(LorvaraECCategoryOfLoadedArea.B_office, 100), 3);
            // EN 1991-1-1 (6.1): 5/7 ψ0 + 10/A ≤ 1, at least 0.6 for C and D; no reduction for H.
            var ie = LorvaraEC.Instance(LorvaraECAnnexType.Ireland);
            // For category A, 5/7 × 0.7 = 0.5, plus 10/27; at 8 m², 0.5 + 1.25 exceeds 1 and is
            // capped. For C1 at 200 m², 0.5 + 0.05 = 0.55 is raised to the 0.6 floor.
            Assert.Equal(0.5 + 10.0 / 27, ie.CalcImposedReductionFactor(LorvaraECCategoryOfLoadedArea.A_domestic_residential, 27), 6);
            Assert.Equal(1.0, ie.CalcImposedReductionFactor(LorvaraECCategoryOfLoadedArea.A_domestic_residential, 8), 6);
            Assert.Equal(0.6, ie.CalcImposedReductionFactor(LorvaraECCategoryOfLoadedArea.C1, 200), 6);
            Assert.Equal(1.0, ie.CalcImposedReductionFactor(LorvaraECCategoryOfLoadedArea.H_roofs, 200), 6);
        }

        [Theory]
        [InlineData(41, 32.6)]
        [InlineData(90, 72)]
        public void CylinderFromCubeStrength(double cube, double cylinder)
        {
            Assert.Equal(cylinder, LorvaraBS5950.Instance.GetCylinderStrength(cube), 6);
        }

        [Fact]
        public void ConcreteClassesAndStrengthsByGrade()
        {
            // The grade lists and strength lookups of BeamDataTemplates and CellbeamModel go through the class names.
            var normal = LorvaraDefaultModelDataProvider.GetNormalGradeList(LorvaraDesignCodeType.EC);
            var light = LorvaraDefaultModelDataProvider.GetLightGradeList(LorvaraDesignCodeType.EC);
            Assert.Equal(new[] { "C20/25", "C60/75", "LC20/22", "LC60/66" }, new[] { normal.First(), normal.Last(), light.First(), light.Last() });
            // Each grade name ends in "C{fck}/{cube}", for example LC20/22 gives 20 and 22, so
            // both lookups are checked against the names.
            foreach (var grade in normal.Concat(light))
            {
                double fck = LorvaraModelInputDataExtension.CalcConcreteCylinderStrength(grade, LorvaraDesignCodeType.EC);
                double cube = LorvaraModelInputDataExtension.CalcConcreteCubeStrength(grade, LorvaraDesignCodeType.EC);
                Assert.EndsWith("C" + fck + "/" + cube, grade);
            }
            Assert.Equal(45, GetCubeStrength(LorvaraConcreteClass.C35_45));
            Assert.Equal(35, LorvaraEC.GetCylinderStrength(LorvaraConcreteClass.LC35_38));
            // Under BS 5950 the grade is the bare cube number, and its cylinder strength here is
            // 28.
            Assert.Equal(28, LorvaraModelInputDataExtension.CalcConcreteCylinderStrength("35", LorvaraDesignCodeType.BS5950));
        }

        [Fact]
        public void ShearAndRestraintSpacingOfEachCode()
        {
            // BS takes 0.6 py t D = 825000; the UK annex takes fy Av / √3 with Av = 10 × 500 =
            // 5000, which is about 793857.
            Assert.Equal(0.6 * 275 * 10 * 500, LorvaraBS5950.Instance.ShearYieldingResistance(275, 10, 500), 6);
            Assert.Equal(275 * 5000 / Math.Sqrt(3), Code("UK").ShearYieldingResistance(275, 10, 500), 6);
            // λL0 = 0.4π(E/py)^0.5 = 34.3 and r = 200/√12 give 1981 mm, 1800 in whole 600 mm cells;
            // EN 1993-1-1 6.3.2.4 gives 0.5π(E/fy)^0.5 = 43.4, 2506 mm, 2400 in cells.
            var bag = new LorvaraFullRestraintSpacingLimitOutputBag();
            Assert.Equal(1800, Code("BS").GetFullyRestrainedSpacingLength(200, 3000, 3000, 600, 400, 10, 0.005, 275, 100, bag));
            // The bag receives the spacing before it is rounded down to whole cells; the UK call
            // passes null, so no bag is needed.
            Assert.Equal(1981, bag.length, 0);
            Assert.Equal(2400, Code("UK").GetFullyRestrainedSpacingLength(200, 3000, 3000, 600, 400, 10, 0.005, 275, 100, null));
        }
    }
}
