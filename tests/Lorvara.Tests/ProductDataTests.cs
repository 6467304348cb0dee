using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamResources;
using Lorvara.CellbeamResources.ResourceManagers;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.ProductDataResources;
using Xunit;
using Decks = Lorvara.ProductDataResources.LorvaraCellBeamStandardDeckResourceManager;
using Sections = Lorvara.ProductDataResources.LorvaraCellBeamCrossSectionResourceManager;

namespace Lorvara.Tests
{
    public class ProductDataTests
    {
        [Fact]
        public void SectionsByIndexAndByName()
        {
            var ub = Sections.GetSection(LorvaraCrossSectionType.UB, 32);
            Assert.Equal("610x229x101", ub.Name);
            Assert.Equal(602.6, ub.DepthOfSection);
            Assert.Equal(101, ub.Mass, 0);
            Assert.Equal(17, Sections.GetSection(LorvaraCrossSectionType.UC, "305x305x118").TableIndex);
            Assert.Equal(24.9, Sections.GetSection(LorvaraCrossSectionType.HD, "HD 400x314").ThicknessOfWeb);
            Assert.Equal("IPE 300", Sections.GetSection(LorvaraCrossSectionType.IPE, 2).Name);
            Assert.Equal(new[] { "W24x68", "W18x50", "W12x26" }, Sections.GetSections(LorvaraCrossSectionType.ASTM).Select(s => s.Name));
            Assert.Null(Sections.GetSection(LorvaraCrossSectionType.UB, "610x229x999"));
            Assert.Null(Sections.GetSection(LorvaraCrossSectionType.HE, 99));
        }

        [Fact]
        public void AdvanceAndNonAdvanceFilters()
        {
            Func<LorvaraCrossSectionType, string[]> names = t => Sections.GetSections(t).Select(s => s.Name).ToArray();
            Assert.Contains("610x305x238", names(LorvaraCrossSectionType.AdvanceUKB));
            Assert.DoesNotContain("356x171x45", names(LorvaraCrossSectionType.AdvanceUKB));
            Assert.Contains("356x171x45", names(LorvaraCrossSectionType.NonAdvanceUB));
            Assert.DoesNotContain("610x305x238", names(LorvaraCrossSectionType.NonAdvanceUB));
            Assert.Contains("610x229x101", names(LorvaraCrossSectionType.NonAdvanceUB));
            Assert.Equal(new[] { "203x203x127" }, names(LorvaraCrossSectionType.AdvanceUKC).Except(names(LorvaraCrossSectionType.NonAdvanceUC)));
            Assert.True(Sections.GetSection(LorvaraCrossSectionType.UB, 26).AdvanceOnly);
        }

        [Fact]
        public void SectionRowWithUnknownAdvanceCodeFailsTheRead()
        {
            var good = "h\n1,A,100,50,5,8,6,1,False,2\n";
            LorvaraSectionDataBase.ReadUBSec(new MemoryStream(Encoding.ASCII.GetBytes(good)));
            Assert.Single(LorvaraSectionDataBase.UBSecs);
            var bad = good + "2,B,100,50,5,8,6,2,False,3\n";
            Assert.Throws<LorvaraNativeException>(() => LorvaraSectionDataBase.ReadUBSec(new MemoryStream(Encoding.ASCII.GetBytes(bad))));
            Assert.Empty(LorvaraSectionDataBase.UBSecs);
        }

        [Fact]
        public void DecksByIdNameAndThickness()
        {
            var cb = Decks.GetPublicDeck(Decks.LorvaraCellBeamPublicDeckType.CB210);
            Assert.Equal("ComFlor 60", cb.Name);
            Assert.Equal(LorvaraCountry.UK, cb.Country);
            Assert.Equal(0.9, cb.SheetThickness);
            Assert.Equal(3, Decks.GetDeckId(Decks.LorvaraCellBeamPublicDeckType.CB805max));
            Assert.True(Decks.GetPublicDeck(Decks.LorvaraCellBeamPublicDeckType.FENVAVIA_2in22).Deep);
            Assert.Equal(new[] { 0.9, 1.0, 1.1, 1.2 }, Decks.GetStandardDeckThkList(LorvaraCountry.UK, "ComFlor 51"));
            Assert.Equal(0.13, Decks.GetStandardDeckByName(LorvaraCountry.UK, "ComFlor 51", 1.1).Weight);
            Assert.Equal(80, Decks.GetStandardDeckByName(LorvaraCountry.UK, "TR80+").OverallDepthIncludingCrestStiffener);
            Assert.Equal("ComFlor 60", Decks.GetFirstStandardDeckByCountry(LorvaraCountry.Netherlands).Name);
            Assert.Null(Decks.GetStandardDeckByName(LorvaraCountry.Netherlands, "ComFlor 46"));
            Assert.Throws<NullReferenceException>(() => Decks.GetDeckId(999));
        }

        [Fact]
        public void DeckNamesFilterByCountryBeamTypeAndCode()
        {
            Assert.Equal(new[] { "ComFlor 46", "ComFlor 51", "ComFlor 60", "ComFlor 80", "ComFlor 100", "TR60+", "TR80+" },
                Decks.GetStandardDeckNameList(LorvaraCountry.UK, LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.BS5950));
            Assert.Equal(new[] { "ComFlor 210", "ComFlor 225" },
                Decks.GetStandardDeckNameList(LorvaraCountry.UK, LorvaraCellBeamSingleBeamModelType.FENVAVIA, LorvaraDesignCodeType.EC));
            Assert.Equal(new[] { "ComFlor 60" },
                Decks.GetStandardDeckNameList(LorvaraCountry.Netherlands, LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.EC));
            Assert.Empty(Decks.GetStandardDeckNameList(LorvaraCountry.Netherlands, LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.BS5950));
        }

        [Fact]
        public void CbxDeckIdsBothWays()
        {
            var name = "ComFlor 80";
            Assert.Equal(14, Decks.GetCbxDeck_Id(true, LorvaraCountry.UK, ref name));
            Assert.Equal("CORUS CF80", name);
            name = "TR60+";
            Assert.Equal(-1, Decks.GetCbxDeck_Id(false, LorvaraCountry.UK, ref name));
            Assert.Equal("ComFlor 210", Decks.FindDeckUsingCBXId(false, LorvaraCountry.Netherlands, 16, ref name).Name);
            // An old TR60 is not in the catalogue: the importer then takes TR60+ by the name it returns.
            Assert.Null(Decks.FindDeckUsingCBXId(true, LorvaraCountry.UK, 11, ref name));
            Assert.Equal("TR60", name);
            // An id no row holds (UK 20) leaves the name as it was.
            Assert.Null(Decks.FindDeckUsingCBXId(false, LorvaraCountry.UK, 20, ref name));
            Assert.Equal("TR60", name);
        }

        // Runs in a new domain, which starts with the catalogues unloaded as a new process does, and
        // gives back what the code there stored as "r".
        static object InNewDomain(CrossAppDomainDelegate run)
        {
            var domain = AppDomain.CreateDomain("new", null, AppDomain.CurrentDomain.SetupInformation);
            var culture = Thread.CurrentThread.CurrentCulture;
            try
            {
                domain.DoCallBack(run);
                return domain.GetData("r");
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
                AppDomain.Unload(domain);
            }
        }

        [Fact]
        public void CataloguesLoadOnFirstUseAndNeverHalf()
        {
            Assert.Equal(new[] { 75.0, 100, 150 }, InNewDomain(() =>
                AppDomain.CurrentDomain.SetData("r", LorvaraCellBeamStandardSolidPCResourceManager.GetStandardSolidPCDepthList())));
            Assert.Equal(3.6, InNewDomain(() =>
                AppDomain.CurrentDomain.SetData("r", LorvaraCellBeamStandardSolidPCResourceManager.FindByDepth(150)?.UnitWeight)));
            // A plus sign of "5" fails deck No.5 after four decks have loaded; the next call loads them all.
            Assert.Equal(new[] { "ComFlor 46", "ComFlor 51", "ComFlor 60", "ComFlor 80", "ComFlor 100", "TR60+", "TR80+" }, InNewDomain(() =>
            {
                var plusFive = (CultureInfo)CultureInfo.InvariantCulture.Clone();
                plusFive.NumberFormat.PositiveSign = "5";
                Thread.CurrentThread.CurrentCulture = plusFive;
                if (!(Record.Exception(() => Decks.GetDecks()) is LorvaraCellBeamAppException)) return;
                Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture;
                AppDomain.CurrentDomain.SetData("r", Decks.GetStandardDeckNameList(LorvaraCountry.UK, LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.BS5950));
            }));
        }

        [Fact]
        public void PrecastUnitsByNameAndManufacturer()
        {
            Assert.Equal(4, LorvaraCellBeamStandardHollowPCResourceManager.GetHollowCorePCUnits().Length);
            Assert.Equal(new[] { "Generic UK", "Generic NL" }, LorvaraCellBeamStandardHollowPCResourceManager.GetManufacturerList());
            Assert.Equal(new[] { "A200" }, LorvaraCellBeamStandardHollowPCResourceManager.GetStandardHollowPCUnitNameList("Generic NL"));
            var unit = LorvaraCellBeamStandardHollowPCResourceManager.GetStandardHollowPCUnitByName("250 HCU");
            Assert.Equal(235, unit.CellPitch);
            Assert.Equal(500, unit.ConcreteInfillWidth);
            Assert.Null(LorvaraCellBeamStandardHollowPCResourceManager.GetStandardHollowPCUnitByName("999 HCU"));
            Assert.Equal(new[] { 75.0, 100, 150 }, LorvaraCellBeamStandardSolidPCResourceManager.GetSolidPCUnits().Select(u => u.UnitDepth));
            Assert.Equal(3.6, LorvaraCellBeamStandardSolidPCResourceManager.FindByDepth(150).UnitWeight);
        }

        [Fact]
        public void DefaultTemplatesBuildForBsAndEc()
        {
            LorvaraDefaultModelDataProvider.BuildDefaultTemplateData(new LorvaraBeamDefaultProductDataProvider());
            var templates = Enum.GetValues(typeof(LorvaraCellBeamSingleBeamModelTemplate)).Cast<LorvaraCellBeamSingleBeamModelTemplate>();
            var types = new[] { LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraCellBeamSingleBeamModelType.FENVAVIA };
            var codes = new[] { Tuple.Create(LorvaraDesignCodeType.BS5950, LorvaraECAnnexType.UK), Tuple.Create(LorvaraDesignCodeType.EC, LorvaraECAnnexType.UK),
                Tuple.Create(LorvaraDesignCodeType.EC, LorvaraECAnnexType.Ireland), Tuple.Create(LorvaraDesignCodeType.EC, LorvaraECAnnexType.Netherlands) };
            int count = 0;
            foreach (var t in templates.Distinct()) foreach (var b in types) foreach (var c in codes)
            {
                var data = LorvaraDefaultModelDataProvider.GetData(t, b, c.Item1, c.Item2);
                if (data == null) continue;
                count++;
                var p = data.ProfileData;
                if (p.TaperedsecIndex > 0)
                    Assert.NotNull(Sections.GetSection(p.Taperedsectype, p.TaperedsecIndex));
                else
                {
                    Assert.NotNull(Sections.GetSection(p.TopSecType, p.TopSecTableIndex));
                    Assert.NotNull(Sections.GetSection(p.BotSecTyp, p.BotSecTableIndex));
                }
            }
            Assert.Equal(36, count);

            var bs = LorvaraDefaultModelDataProvider.GetData(LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.BS5950, LorvaraECAnnexType.UK);
            Assert.Equal("ComFlor 60", bs.SlabData.Deck.Name);
            Assert.Equal(1.2, bs.SlabData.Deck.SheetThickness);
            Assert.Equal(0.10 * 1.2 / 0.9, bs.SlabData.Deck.Weight, 6);
            Assert.Equal(new[] { 2.0, 1, 2 }, bs.StudData.NumberInTroughOrGroup);
            Assert.Equal("35", bs.SlabData.ConcreteGrade);

            var nl = LorvaraDefaultModelDataProvider.GetData(LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.EC, LorvaraECAnnexType.Netherlands);
            Assert.Equal(LorvaraCountry.Netherlands, nl.SlabData.Deck.Country);
            Assert.Equal("C35/45", nl.SlabData.ConcreteGrade);
            Assert.Equal(188, nl.SlabData.MeshArea);

            // A slab type no template holds falls back to fresh defaults: hollowcore bars at twice the cell pitch.
            var hc = LorvaraDefaultModelDataProvider.GetSlabData(LorvaraSlabType.PCHollowCoreUnit, LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                LorvaraCellBeamSingleBeamModelType.Cellbeam, LorvaraDesignCodeType.EC, LorvaraECAnnexType.UK);
            Assert.Equal("150 HCU", hc.PCData.UnitName);
            Assert.Equal(390, hc.PCUBarCentres);
        }
    }
}
