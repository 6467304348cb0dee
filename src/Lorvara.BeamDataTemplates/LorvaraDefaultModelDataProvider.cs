/*
 * Builds and serves a static catalogue of default cellular beam model settings, keyed by template,
 * beam model type, design code and Eurocode annex. BuildDefaultTemplateData must run first. It
 * stores the product data provider, then fills the shared list by calling one private builder per
 * entry. Those builders call the public default helpers for slab, stud and automation data, and
 * the slab helper in turn asks the provider for standard deck and precast unit data. The Get
 * lookups scan the list in order and return the first entry, or one of its parts, whose keys all
 * match; on a miss they return null, except GetSlabData, which builds a fresh default instead. The
 * remaining helpers return concrete properties, grade and bar lists, stud size lists, opening
 * spacing limits and infill plate thicknesses without touching the list.
 */
using System.Collections.Generic;

using Lorvara;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using Lorvara.Engineering;

namespace Lorvara.BeamDataTemplates
{
    /// <summary>
    /// Every member is static, so the catalogue and the provider are one shared table per process,
    /// seen by every caller. A rebuild through BuildDefaultTemplateData changes what all later
    /// lookups return.
    /// </summary>
    public sealed class LorvaraDefaultModelDataProvider
    {
        /// <summary>
        /// Holds the complete default entries in the order BuildDefaultTemplateData adds them. It
        /// starts empty, so until that method runs every lookup returns null, and GetSlabData
        /// always falls back to a freshly built default. The lookups compare all their keys against
        /// each element and stop at the first match, so with duplicate keys the earlier entry wins.
        /// </summary>
        private static List<LorvaraCellBeamModelResourceData> m_list = new List<LorvaraCellBeamModelResourceData>();

        /// <summary>
        /// Supplies the standard deck and precast unit defaults. GetDefaultStandardDeck and
        /// GetDefaultStandardPCUnit dereference it without a check, so it must be set before either
        /// runs. That includes indirect calls through GetDefaultSlabSettings for Deck, Beam and
        /// Hollowcore slabs. Replacing it later does not alter entries already in the list; it only
        /// affects later calls.
        /// </summary>
        public static LorvaraBeamDefaultProductDataProviderBase DefaultProductDataProvider { get; set; }

        /// <summary>
        /// Rebuilds the catalogue: 9 British Standards entries, then 9 Eurocode entries for each of
        /// the UK, Ireland and Netherland annexes, 36 in all. Each builder creates new objects, so
        /// a rebuild never shares entries with the list it replaces.
        /// </summary>
        public static void BuildDefaultTemplateData(LorvaraBeamDefaultProductDataProviderBase defaultProductDataProvider)
        {
            // Must come before the builders. The floor builders call GetDefaultSlabSettings with a
            // Deck slab, and that asks this provider for the standard deck. Assigning the provider
            // afterwards would make those calls use a null or stale provider.
            DefaultProductDataProvider = defaultProductDataProvider;

            // Clearing makes a repeated call replace the table rather than append a second copy of
            // all 36 entries. With a second copy, lookups would keep returning the older first
            // match.
            m_list.Clear();
            // Every British Standards builder stores ECAnnexType UK. A lookup for a British
            // Standards entry must therefore pass LorvaraECAnnexType.UK, or it gets null.
            m_list.Add(FloorComposite_BS5950_Cellbeam());
            m_list.Add(FloorNonComposite_BS5950_Cellbeam());
            m_list.Add(StandardRafter_BS5950_Cellbeam());
            m_list.Add(Curved_BS5950_Cellbeam());
            m_list.Add(CantileverStandard_BS5950_Cellbeam());
            m_list.Add(CantileverTapered_BS5950_Cellbeam());
            m_list.Add(RoofMonoPitch_BS5950_Cellbeam());
            m_list.Add(RoofDoubleTaper_BS5950_Cellbeam());
            // Uses the same template, FloorNonComposite, as the entry added earlier from
            // FloorNonComposite_BS5950_Cellbeam. Only BeamModelType (FENVAVIA here, UBPFC there)
            // keeps the two apart in the lookups.
            m_list.Add(FloorNonComposite_BS5950_FENVAVIA());

            // The composite, non-composite and FENVAVIA floor builders take the annex as a parameter.
            // The rafter, cantilever and roof builders have one method per annex.
            m_list.Add(FloorComposite_EC_Cellbeam(LorvaraECAnnexType.UK));
            // The annex argument sets the stored ECAnnexType and the construction load: 0.001 for
            // Ireland and 0.00075 otherwise. It also decides which mesh labels the deck slab uses
            // in GetDefaultSlabSettings.
            m_list.Add(FloorNonComposite_EC_Cellbeam(LorvaraECAnnexType.UK));
            // The UK rafter, curved, cantilever and roof builders also supply the Ireland and
            // Netherland entries below. Those wrappers call them again and change only
            // ECAnnexType.
            m_list.Add(StandardRafter_EC_UK_Cellbeam());
            m_list.Add(Curved_EC_UK_Cellbeam());
            m_list.Add(CantileverStandard_EC_UK_Cellbeam());
            m_list.Add(CantileverTapered_EC_UK_Cellbeam());
            m_list.Add(RoofMonoPitch_EC_UK_Cellbeam());
            m_list.Add(RoofDoubleTaper_EC_UK_Cellbeam());
            m_list.Add(FloorNonComposite_EC_FENVAVIA(LorvaraECAnnexType.UK));

            // The Ireland group keeps the UK group's order. Its parameterised floor entries differ
            // from the UK ones only in the 0.001 construction load. The other six differ only in
            // the annex key.
            m_list.Add(FloorComposite_EC_Cellbeam(LorvaraECAnnexType.Ireland));
            m_list.Add(FloorNonComposite_EC_Cellbeam(LorvaraECAnnexType.Ireland));
            m_list.Add(StandardRafter_EC_Ireland_Cellbeam());
            m_list.Add(Curved_EC_Ireland_Cellbeam());
            m_list.Add(CantileverStandard_EC_Ireland_Cellbeam());
            m_list.Add(CantileverTapered_EC_Ireland_Cellbeam());
            m_list.Add(RoofMonoPitch_EC_Ireland_Cellbeam());
            m_list.Add(RoofDoubleTaper_EC_Ireland_Cellbeam());
            m_list.Add(FloorNonComposite_EC_FENVAVIA(LorvaraECAnnexType.Ireland));

            // The Netherland group keeps the same order. Its floor entries share the UK
            // construction load of 0.00075 but pick the Netherland mesh labels for their deck
            // slab. The other six differ from UK only in the annex key.
            m_list.Add(FloorComposite_EC_Cellbeam(LorvaraECAnnexType.Netherland));
            m_list.Add(FloorNonComposite_EC_Cellbeam(LorvaraECAnnexType.Netherland));
            m_list.Add(StandardRafter_EC_Netherland_Cellbeam());
            m_list.Add(Curved_EC_Netherland_Cellbeam());
            m_list.Add(CantileverStandard_EC_Netherland_Cellbeam());
            m_list.Add(CantileverTapered_EC_Netherland_Cellbeam());
            m_list.Add(RoofMonoPitch_EC_Netherland_Cellbeam());
            m_list.Add(RoofDoubleTaper_EC_Netherland_Cellbeam());
            m_list.Add(FloorNonComposite_EC_FENVAVIA(LorvaraECAnnexType.Netherland));
        }

        /// <summary>
        /// Scans the whole list with a four-key match and returns the list's own object, not a
        /// copy. A caller that edits the result changes the default every later lookup sees, until
        /// the next rebuild. Example: (FloorComposite, UBPFC, BritishStandards, Ireland) finds
        /// nothing and returns null, because British Standards entries carry the UK annex.
        /// </summary>
        public static LorvaraCellBeamModelResourceData GetData(LorvaraCellBeamSingleBeamModelTemplate type,
            LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            foreach (var d in m_list)
            {
                if (d.Template == type && d.BeamModelType == beamModelType && d.DesignCode == designCode &&
                    d.ECAnnexType == ecAnnexType)
                    return d;
            }
            return null;
        }

        /// <summary>
        /// Same search as GetData, but it returns the matched entry's ProfileData. The caller
        /// cannot tell a missing entry from an entry whose ProfileData is null, since both give
        /// null.
        /// </summary>
        public static LorvaraCellBeamGeometryProfileResourceData GetProfileData(LorvaraCellBeamSingleBeamModelTemplate type,
            LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            foreach (var d in m_list)
            {
                if (d.Template == type && d.BeamModelType == beamModelType && d.DesignCode == designCode &&
                    d.ECAnnexType == ecAnnexType)
                    return d.ProfileData;
            }
            return null;
        }

        /// <summary>
        /// Creates a new profile object on each call. FloorComposite_EC_Cellbeam therefore gives
        /// each of the three Eurocode composite entries its own instance. Top and bottom tees share
        /// depth 400.7 and table index 32. By contrast, the British Standards composite entry uses
        /// 322.5 with index 42 on top and 399.6 with index 31 below.
        /// </summary>
        public static LorvaraCellBeamGeometryProfileResourceData GetDefaultECFloorCompositeRibbonCutSecDim()
        {
            return new LorvaraCellBeamGeometryProfileResourceData()
            {
                Template = LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings,
                Diameter = 500,
                Spacing = 775,
                FirstWebOpeningDistanceToLeftSupport = 750,
                TopTeeLeftDepth = 400.7,
                TopTeeRightDepth = 400.7,
                BotTeeLeftDepth = 400.7,
                BotTeeRightDepth = 400.7,
                TopSecType = LorvaraCrossSectionType.RibbonCut,
                TopSecTableIndex = 32,
                BotSecTyp = LorvaraCrossSectionType.RibbonCut,
                BotSecTableIndex = 32
            };
        }

        /// <summary>
        /// Can return null in two cases: no template matches, or the matching template has no studs
        /// (the FENVAVIA floors).
        /// </summary>
        public static LorvaraCellBeamStudResourceData GetStudData(LorvaraCellBeamSingleBeamModelTemplate type,
            LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            // Example: (FloorNonComposite, FENVAVIA, Eurocodes, UK) matches the FENVAVIA entry and
            // returns its null StudData. (FloorNonComposite, UBPFC, Eurocodes, UK) returns the
            // stud object built inside FloorNonComposite_EC_Cellbeam, which has only zone data
            // filled.
            foreach (var d in m_list)
            {
                if (d.Template == type && d.BeamModelType == beamModelType && d.DesignCode == designCode &&
                    d.ECAnnexType == ecAnnexType)
                    return d.StudData;
            }
            return null;
        }

        /// <summary>
        /// Returns the matched entry's restraint object. Roof and cantilever entries hold Top and
        /// Bottom position arrays. The composite floor entries hold only restraint types and zero
        /// default spacings.
        /// </summary>
        public static LorvaraCellBeamRestraintsResourceData GetRestraintsData(LorvaraCellBeamSingleBeamModelTemplate type,
            LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            foreach (var d in m_list)
            {
                if (d.Template == type && d.BeamModelType == beamModelType && d.DesignCode == designCode &&
                    d.ECAnnexType == ecAnnexType)
                    return d.RestraintsData;
            }
            return null;
        }

        /// <summary>
        /// FENVAVIA entries return the depth-automated settings; every other entry returns the
        /// all-NoAutomation settings. Null when no entry matches the four keys.
        /// </summary>
        public static LorvaraCellBeamAutomateResourceData GetAutomateResourceData(LorvaraCellBeamSingleBeamModelTemplate type,
            LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            foreach (var d in m_list)
            {
                if (d.Template == type && d.BeamModelType == beamModelType && d.DesignCode == designCode &&
                    d.ECAnnexType == ecAnnexType)
                    return d.AutomateData;
            }
            return null;
        }

        /// <summary>
        /// Adds the slab type as a fifth key. Unlike the other lookups, it never returns null. On a
        /// miss it builds a fresh default from the slab type, beam model type, code and annex, and
        /// the template plays no part in that fallback.
        /// </summary>
        public static LorvaraCellBeamSlabResourceData GetSlabData(LorvaraSlabType slabType,
            LorvaraCellBeamSingleBeamModelTemplate type, LorvaraCellBeamSingleBeamModelType beamModelType,
            LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            foreach (var d in m_list)
            {
                // Reads SlabData without a null check, so every stored entry needs one. Each
                // builder assigns it; roof and cantilever entries get an object holding only
                // SlabType Continuous.
                if (d.SlabData.SlabType == slabType && d.Template == type && d.BeamModelType == beamModelType &&
                    d.DesignCode == designCode && d.ECAnnexType == ecAnnexType)
                    return d.SlabData;
            }

            // Example: asking for a Hollowcore slab on the British Standards composite floor
            // misses, because that entry stores a Deck slab. The method then builds a Hollowcore
            // default for UBPFC with depth 130, bearing length 60, bar diameter 16, bar yield 500
            // and bar centres of twice the provider unit's cell pitch.
            return GetDefaultSlabSettings(beamModelType, slabType, designCode, ecAnnexType);
        }

        /// <summary>
        /// Fills its outputs in two stages. First it sets densities and the AlphaS/AlphaL pair by
        /// concrete type, then grade text, cube strength and cylinder strength by design code. Both
        /// codes default to the 35 strength class.
        /// </summary>
        public static void ConcreteTypeDetails(LorvaraConcreteType ConcreteType,
            LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType,
            out double ConcreteWetDensity, out double ConcreteDryDensity, out string ConcreteGrade,
            out double cubeStrength, out double cylinderStrength, out double AlphaS, out double AlphaL)
        {
            // The outputs start at zero or null because a design code other than British Standards
            // or Eurocodes skips the second stage. Such a code keeps the Eurocode densities from
            // the else branches but returns a null grade with zero strengths.
            ConcreteWetDensity = 0;
            ConcreteDryDensity = 0;
            ConcreteGrade = null;
            AlphaS = 0;
            AlphaL = 0;
            cubeStrength = 0;
            cylinderStrength = 0;

            // Example: normal weight under Eurocodes gives wet 2550, dry 2450, AlphaS 6, AlphaL
            // 26. Under British Standards it gives wet 2400, dry 2350, AlphaS 6, AlphaL 18.
            if (ConcreteType == LorvaraConcreteType.NormalWeight)
            {
                if (designCode == LorvaraDesignCodeType.BritishStandards)
                {
                    ConcreteWetDensity = 2400;
                    ConcreteDryDensity = 2350;
                    AlphaS = 6;
                    AlphaL = 18;
                }
                else
                {
                    ConcreteWetDensity = 2550;
                    ConcreteDryDensity = 2450;
                    AlphaS = 6;
                    AlphaL = 26;
                }
            }
            else if (ConcreteType == LorvaraConcreteType.LightWeight)
            {
                // Lightweight densities depend on the code (1950/1850 for British Standards,
                // 2050/1950 otherwise). The AlphaS 10 and AlphaL 25 set after this branch apply to
                // both codes.
                if (designCode == LorvaraDesignCodeType.BritishStandards)
                {
                    ConcreteWetDensity = 1950;
                    ConcreteDryDensity = 1850;
                }
                else
                {
                    ConcreteWetDensity = 2050;
                    ConcreteDryDensity = 1950;
                }
                AlphaS = 10;
                AlphaL = 25;
            }
            else
                throw new System.NotSupportedException();

            // Reached only for normal or lightweight concrete, because any other concrete type has
            // already thrown NotSupportedException.
            if (designCode == LorvaraDesignCodeType.BritishStandards)
            {
                // The British Standards grade is the text 35 and the cube strength 35. The
                // cylinder strength comes from LorvaraBS5950 converting that cube value, so it
                // changes only if that conversion changes.
                ConcreteGrade = "35";
                cubeStrength = 35;
                cylinderStrength = LorvaraBS5950.Instance.GetCylinderStrength(cubeStrength);
            }
            else if (designCode == LorvaraDesignCodeType.Eurocodes)
            {
                // Eurocodes choose class C35_45 for normal weight and LC35_38 for lightweight.
                // Grade text, cube strength and cylinder strength are all read from that one
                // class, so the three always describe the same class.
                var concreteClass = ConcreteType == LorvaraConcreteType.NormalWeight
                    ? Engineering.Eurocode.LorvaraEC.LorvaraConcreteClass.C35_45
                    : Engineering.Eurocode.LorvaraEC.LorvaraConcreteClass.LC35_38;

                ConcreteGrade = LorvaraStringEnum.GetStringValue(concreteClass);
                cubeStrength = Engineering.Eurocode.LorvaraEC.GetCubeStrength(concreteClass);
                cylinderStrength = Engineering.Eurocode.LorvaraEC.GetCylinderStrength(concreteClass);
            }
        }

        /// <summary>
        /// A pass-through to the provider. It throws NullReferenceException while
        /// DefaultProductDataProvider is still null, for example when called before
        /// BuildDefaultTemplateData.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData GetDefaultStandardDeck(LorvaraCellBeamSingleBeamModelType beamModelType,
            LorvaraECAnnexType ecAnnexType)
        {
            return DefaultProductDataProvider.GetDefaultStandardDeck(beamModelType, ecAnnexType);
        }

        /// <summary>
        /// Builds default stud settings. It returns null for any template other than FloorComposite
        /// or FloorNonCompositeFENVAVIA, and for codes other than British Standards and Eurocodes. The
        /// annex argument does not change the result.
        /// </summary>
        public static LorvaraCellBeamStudResourceData GetDefaultStudDetails(LorvaraStudType Type,
            LorvaraCellBeamSingleBeamModelTemplate modelTemplate, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            // A new object per call, so callers can change the result without touching entries
            // already stored in the list.
            var studData = new LorvaraCellBeamStudResourceData();
            // Timber returns at once with only Diameter 0 and Height 50 set, whatever the template
            // or code, so it never reaches the null case below. Type, strength, spacing and the
            // zone arrays keep the values a new object starts with.
            if (Type == LorvaraStudType.Timber)
            {
                studData.Diameter = 0;
                studData.Height = 50;
                return studData;
            }
            // Any type other than HRC, apart from Timber handled above, is stored as Welded.
            studData.Type = (Type == LorvaraStudType.HRC) ? LorvaraStudType.HRC : LorvaraStudType.Welded;
            studData.Diameter = 19;
            // Example: HRC gives diameter 19 and height 100; Welded gives diameter 19 and height
            // 95. Both get strength 500, spacing 150 and one stud per trough or group by default.
            studData.Height = (Type == LorvaraStudType.HRC) ? 100 : 95;
            studData.UltimateTensileStrength = 500;
            studData.DefaultSpacing = 150;
            studData.DefaultNumberInTroughOrGroup = 1;

            // In every handled case the three zone fractions 0.25, 0.5 and 0.25 add up to 1. Only
            // the British Standards composite floor puts 2 studs per trough or group in the first
            // and last zones; every other handled case uses 1 in all three.
            if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.FloorComposite &&
                designCode == LorvaraDesignCodeType.BritishStandards)
            {
                studData.ZoneLengthsOverSpan = new double[3];
                studData.ZoneLengthsOverSpan[0] = 0.25;
                studData.ZoneLengthsOverSpan[1] = 0.5;
                studData.ZoneLengthsOverSpan[2] = 0.25;

                studData.NumberInTroughOrGroup = new double[3];
                studData.NumberInTroughOrGroup[0] = 2;
                studData.NumberInTroughOrGroup[1] = 1;
                studData.NumberInTroughOrGroup[2] = 2;
            }
            else if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite &&
                     designCode == LorvaraDesignCodeType.BritishStandards)
            {
                studData.ZoneLengthsOverSpan = new double[3];
                studData.ZoneLengthsOverSpan[0] = 0.25;
                studData.ZoneLengthsOverSpan[1] = 0.5;
                studData.ZoneLengthsOverSpan[2] = 0.25;

                studData.NumberInTroughOrGroup = new double[3];
                studData.NumberInTroughOrGroup[0] = 1;
                studData.NumberInTroughOrGroup[1] = 1;
                studData.NumberInTroughOrGroup[2] = 1;
            }
            else if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.FloorComposite &&
                     designCode == LorvaraDesignCodeType.Eurocodes)
            {
                studData.ZoneLengthsOverSpan = new double[3];
                studData.ZoneLengthsOverSpan[0] = 0.25;
                studData.ZoneLengthsOverSpan[1] = 0.5;
                studData.ZoneLengthsOverSpan[2] = 0.25;

                studData.NumberInTroughOrGroup = new double[3];
                studData.NumberInTroughOrGroup[0] = 1;
                studData.NumberInTroughOrGroup[1] = 1;
                studData.NumberInTroughOrGroup[2] = 1;
            }
            else if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite &&
                     designCode == LorvaraDesignCodeType.Eurocodes)
            {
                studData.ZoneLengthsOverSpan = new double[3];
                studData.ZoneLengthsOverSpan[0] = 0.25;
                studData.ZoneLengthsOverSpan[1] = 0.5;
                studData.ZoneLengthsOverSpan[2] = 0.25;

                studData.NumberInTroughOrGroup = new double[3];
                studData.NumberInTroughOrGroup[0] = 1;
                studData.NumberInTroughOrGroup[1] = 1;
                studData.NumberInTroughOrGroup[2] = 1;
            }
            else
                studData = null;

            // Null here means the shared fields were filled but no template and code branch
            // matched, for example RoofStandardRafter, or a code other than British Standards or
            // Eurocodes.
            return studData;
        }

        /// <summary>
        /// A new object per call with depth, diameter and pitch all at NoAutomation. Unlike the
        /// FENVAVIA version it sets no Depth or Clearance.
        /// </summary>
        public static LorvaraCellBeamAutomateResourceData GetDefaultCellAutomateData()
        {
            var res = new LorvaraCellBeamAutomateResourceData();

            res.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.NoAutomation;
            res.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.NoAutomation;
            res.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.NoAutomation;
            return res;
        }

        /// <summary>
        /// FENVAVIA default: only the depth is automated, in steps of Depth 300 with Clearance 50.
        /// Diameter and pitch stay fixed.
        /// </summary>
        public static LorvaraCellBeamAutomateResourceData GetDefaultFENVAVIAAutomateData()
        {
            var res = new LorvaraCellBeamAutomateResourceData();

            res.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.ChangeInMultiplesOf;
            res.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.NoAutomation;
            res.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.NoAutomation;
            res.Depth = 300;
            res.Clearance = 50;
            return res;
        }

        /// <summary>
        /// Another pass-through to the provider, with the same requirement that
        /// DefaultProductDataProvider be set first. GetDefaultSlabSettings calls it for Beam and
        /// Hollowcore slabs.
        /// </summary>
        public static LorvaraCellBeamPCUnitResourceData GetDefaultStandardPCUnit(LorvaraSlabType type)
        {
            return DefaultProductDataProvider.GetDefaultStandardPCUnit(type);
        }

        /// <summary>
        /// Takes the thinner of the two thicknesses and maps it to a banded plate size. Each band's
        /// upper bound is inclusive, so 5.5 gives 6 and 5.6 gives 8. Example: twt 9 and twb 12 take
        /// 9, which lies in (5.5, 10.5] and returns 8.
        /// </summary>
        public static double getInfil_Thk(double twt, double twb)
        {
            var _twtwb = System.Math.Min(twt, twb);

            if (_twtwb > 0 && _twtwb <= 5.5)
                return 6;
            if (_twtwb > 5.5 && _twtwb <= 10.5)
                return 8;
            if (_twtwb > 10.5 && _twtwb <= 14.0)
                return 12;
            if (_twtwb > 14.0 && _twtwb <= 17.5)
                return 15;
            if (_twtwb > 17.5 && _twtwb <= 22.5)
                return 20;
            if (_twtwb > 22.5 && _twtwb <= 27.5)
                return 25;
            if (_twtwb > 27.5 && _twtwb <= 32.5)
                return 30;
            if (_twtwb > 32.5 && _twtwb <= 37.5)
                return 35;
            if (_twtwb > 37.5 && _twtwb <= 42.5)
                return 40;
            if (_twtwb > 42.5 && _twtwb <= 47.5)
                return 45;
            // Checked after the (42.5, 47.5] band, so 47.5 itself already returned 45. This band
            // in effect covers values just above 47.5 up to 52.5.
            if (_twtwb >= 47.5 && _twtwb <= 52.5)
                return 50;
            // Zero, negative values and values above 52.5 fall through every band and come back
            // unchanged. For example, 60 returns 60 and 0 returns 0.
            return _twtwb;
        }

        /// <summary>
        /// FENVAVIA beams use 50 and every other beam model type uses 60.
        /// </summary>
        public static double GetDefaultBearingLength(LorvaraCellBeamSingleBeamModelType beamModelType)
        {
            if (beamModelType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
                return 50;

            return 60;
        }

        /// <summary>
        /// Beam precast units get 10; Hollowcore, Deck and every other slab type get 16.
        /// </summary>
        public static double GetDefaultBarDia(LorvaraSlabType slabType)
        {
            return slabType == LorvaraSlabType.Beam ? 10 : 16;
        }

        /// <summary>
        /// Twice the hollowcore cell pitch, so a pitch of 300 gives 600. GetDefaultSlabSettings
        /// uses it for Hollowcore slabs only; Beam units get a fixed 300.
        /// </summary>
        public static double GetDefaultHollowcoreBarCentres(double cellPitch)
        {
            return 2 * cellPitch;
        }

        /// <summary>
        /// The same 500 that GetDefaultSlabSettings stores as PCUReinfYield for Beam and Hollowcore
        /// slabs.
        /// </summary>
        public static double GetDefaultBarYield()
        {
            return 500;
        }

        /// <summary>
        /// Takes the first entry of the mesh list for the given annex, so it relies on that list
        /// having at least one entry.
        /// </summary>
        public static string GetDefaultPCUMeshArea(LorvaraECAnnexType ECAnnexType)
        {
            return LorvaraPCUMeshHelper.GetAllMeshList(ECAnnexType)[0];
        }

        /// <summary>
        /// Returns a fresh ascending array of eleven plate thicknesses on each call.
        /// </summary>
        private static double[] infill_plt()
        {
            return new double[] { 6, 8, 12, 16, 20, 25, 30, 35, 40, 45, 50 };
        }

        /// <summary>
        /// Builds slab defaults in two steps. A type-specific block for Deck, Beam/Hollowcore or
        /// None comes first, then concrete and mesh properties for every type except Continuous. A
        /// UBPFC beam model picks the smaller depth and mesh area at each point where the two
        /// differ.
        /// </summary>
        private static LorvaraCellBeamSlabResourceData GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType beamModelType,
            LorvaraSlabType slabType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            var res = new LorvaraCellBeamSlabResourceData();
            // The slab type is stored first, so the Continuous check below can read it from res. A
            // Continuous request skips every block and returns an object with only this field set.
            res.SlabType = slabType;

            if (slabType == LorvaraSlabType.Deck)
            {
                // Deck depth is 130 for UBPFC and 305 for any other beam model type, such as
                // FENVAVIA. Beam, Hollowcore and None slabs use 300 instead.
                res.Depth = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC) ? 130 : 305;
                res.Deck = GetDefaultStandardDeck(beamModelType, ecAnnexType);
                res.Deck.Standard = true;
                res.Deck.YieldingStrength = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC) ? 280 : 350;
                var value = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC) ? 1.2 : 1.25;
                // Rescales the provider's deck weight to the new sheet thickness before that
                // thickness is overwritten, keeping weight per unit thickness the same, so these
                // two lines must stay in this order. Example: if the provider's deck had thickness
                // 1.0 and weight 0.1, UBPFC gives 1.2 × 0.1 / 1.0 = 0.12.
                res.Deck.Weight = value * res.Deck.Weight / res.Deck.SheetThickness;
                res.Deck.SheetThickness = value;
                // UBPFC deck slabs get bearing length 0. Other models go through
                // GetDefaultBearingLength, which gives FENVAVIA 50.
                res.BearingLength = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC)
                    ? 0
                    : GetDefaultBearingLength(beamModelType);
            }

            // Beam and Hollowcore share one block. They differ only in bar diameter (10 against
            // 16) and bar centres (300 against twice the unit's cell pitch).
            if (slabType == LorvaraSlabType.Beam || slabType == LorvaraSlabType.Hollowcore)
            {
                res.Depth = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC) ? 130 : 300;
                // PCData has to be set before PCUBarCentres, because the Hollowcore centres read
                // its CellPitch.
                res.PCData = GetDefaultStandardPCUnit(slabType);
                res.BearingLength = GetDefaultBearingLength(beamModelType);
                res.PCUBarDia = GetDefaultBarDia(slabType);
                res.PCUReinfYield = GetDefaultBarYield();
                res.PCUReinfType = LorvaraPCUReinfType.Punched;
                res.PCUBarCentres = (slabType == LorvaraSlabType.Beam)
                    ? 300
                    : GetDefaultHollowcoreBarCentres(res.PCData.CellPitch);
            }

            // None gets only a depth here, but it still receives the concrete and mesh defaults in
            // the next block.
            if (slabType == LorvaraSlabType.None)
            {
                res.Depth = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC) ? 130 : 300;
            }

            // Reads res.SlabType, which equals the slabType argument since it was copied at the
            // start.
            if (res.SlabType != LorvaraSlabType.Continuous)
            {
                double ConcreteWetDensity, ConcreteDryDensity, AlphaL, AlphaS, CubeStrength, CylinderStrength;
                string ConcreteGrade;
                // Slab defaults always use normal-weight concrete. A British Standards slab
                // therefore gets wet 2400, dry 2350, grade 35 and cube strength 35; a Eurocode
                // slab gets wet 2550, dry 2450 and class C35_45.
                ConcreteTypeDetails(LorvaraConcreteType.NormalWeight, designCode, ecAnnexType,
                    out ConcreteWetDensity, out ConcreteDryDensity, out ConcreteGrade, out CubeStrength,
                    out CylinderStrength, out AlphaS, out AlphaL);

                res.ConcreteWetDensity = ConcreteWetDensity;
                res.ConcreteDryDensity = ConcreteDryDensity;
                res.ConcreteGrade = ConcreteGrade;
                res.CubeStrength = CubeStrength;
                res.CylinderStrength = CylinderStrength;
                res.AlphaS = AlphaS;
                res.AlphaL = AlphaL;

                // Meshpy is 500 in every branch, and only the mesh area varies. British Standards
                // uses plain numbers: 142 for UBPFC and 393 for other models.
                if (designCode == LorvaraDesignCodeType.BritishStandards)
                {
                    res.Meshpy = 500;
                    res.MeshArea = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC)
                        ? 142
                        : 393;
                }
                else
                {
                    // Netherland has its own pair of mesh labels, while UK, Ireland and any other
                    // annex share the second pair. LorvaraPCUMeshHelper.AsDouble turns each label
                    // into the stored number.
                    if (ecAnnexType == LorvaraECAnnexType.Netherland)
                    {
                        res.Meshpy = 500;
                        res.MeshArea = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC)
                            ? LorvaraPCUMeshHelper.AsDouble("P188A|188")
                            : LorvaraPCUMeshHelper.AsDouble("P335A|335");
                    }
                    else
                    {
                        res.Meshpy = 500;
                        res.MeshArea = (beamModelType == LorvaraCellBeamSingleBeamModelType.UBPFC)
                            ? LorvaraPCUMeshHelper.AsDouble("A193|193")
                            : LorvaraPCUMeshHelper.AsDouble("A393|393");
                    }
                }
            }

            return res;
        }

        /// <summary>
        /// A new array of diameter strings on each call, ascending from 8 to 25, so callers may
        /// edit it freely.
        /// </summary>
        public static string[] GetBarDiaList()
        {
            return new string[] { "8", "10", "12", "16", "20", "25" };
        }

        /// <summary>
        /// British Standards returns five fixed grade strings. Eurocodes turns each normal class
        /// from LorvaraEC into its string value, in the order LorvaraEC yields them. Any other code
        /// throws NotSupportedException.
        /// </summary>
        public static string[] GetNormalGradeList(LorvaraDesignCodeType designCode)
        {
            if (designCode == LorvaraDesignCodeType.BritishStandards)
            {
                return new string[] { "30", "35", "40", "45", "50" };
            }
            else if (designCode == LorvaraDesignCodeType.Eurocodes)
            {
                var list = new List<string>();
                foreach (var value in Engineering.Eurocode.LorvaraEC.GetNormalConcreteClasses())
                {
                    list.Add(LorvaraStringEnum.GetStringValue(value));
                }
                return list.ToArray();
            }
            else
                throw new System.NotSupportedException();
        }

        /// <summary>
        /// Same pattern for lightweight concrete: four fixed British Standards grades, or the
        /// lightweight Eurocode classes converted to strings; other codes throw.
        /// </summary>
        public static string[] GetLightGradeList(LorvaraDesignCodeType designCode)
        {
            if (designCode == LorvaraDesignCodeType.BritishStandards)
            {
                return new string[] { "25", "30", "35", "40" };
            }
            else if (designCode == LorvaraDesignCodeType.Eurocodes)
            {
                var list = new List<string>();
                foreach (var value in Engineering.Eurocode.LorvaraEC.GetLightConcreteClasses())
                {
                    list.Add(LorvaraStringEnum.GetStringValue(value));
                }
                return list.ToArray();
            }
            else
                throw new System.NotSupportedException();
        }

        /// <summary>
        /// Lists the selectable stud diameters and heights. Deck slabs limit diameters by stud
        /// type: Welded allows 19 only, HRC allows 19 and 22. Other slabs offer 13, 16, 19, 22 and
        /// 25 whatever the type. Heights rise in steps of 25 from 95 for Welded and from 100 for
        /// HRC.
        /// </summary>
        public static bool GetStandardWeldedStudData(LorvaraSlabType slabType, LorvaraStudType stype, out double[] dia,
            out double[] height)
        {
            if (slabType == LorvaraSlabType.Deck)
            {
                if (stype == LorvaraStudType.Welded)
                {
                    dia = new double[1];
                    dia[0] = (19);
                }
                else if (stype == LorvaraStudType.HRC)
                {
                    dia = new double[2];
                    dia[0] = (19);
                    dia[1] = (22);
                }
                else
                    throw new System.NotSupportedException();
            }
            else
            {
                // For non-deck slabs the diameter list does not depend on the stud type, so an
                // unsupported type such as Timber is rejected only by the height check below.
                dia = new double[5];
                dia[0] = (13);
                dia[1] = (16);
                dia[2] = (19);
                dia[3] = (22);
                dia[4] = (25);
            }

            if (stype == LorvaraStudType.Welded)
            {
                height = new double[4];
                height[0] = (95);
                height[1] = (120);
                height[2] = (145);
                height[3] = (170);
            }
            else if (stype == LorvaraStudType.HRC)
            {
                height = new double[4];
                height[0] = (100);
                height[1] = (125);
                height[2] = (150);
                height[3] = (175);
            }
            else
                throw new System.NotSupportedException();

            // The result is always true when the method returns. Unsupported combinations throw
            // instead of returning false, and both outputs are assigned on every path that
            // returns.
            return true;
        }

        /// <summary>
        /// Returns 1.15 times the diameter, converted to a whole number by Convert.ToInt32, which
        /// rounds to the nearest integer with exact halves going to the even neighbour. Example:
        /// 400 gives 460 and 300 gives 345. A result beyond the int range throws OverflowException.
        /// </summary>
        public static double GetMinSpacing(double diameter)
        {
            return System.Convert.ToInt32(1.15 * diameter);
        }

        /// <summary>
        /// Maximum opening pitch as a multiple of diameter: FENVAVIA uses 4×, single cutting 3×, and
        /// other cutting types 2×. For example, 450 gives 1800, 1350 or 900.
        /// </summary>
        public static double GetMaxSpacing(LorvaraCellBeamSingleBeamModelType modelBeamType,
            LorvaraCellBeamProfileCuttingType cuttingType, double diameter)
        {
            // The beam model type is checked before the cutting type, so FENVAVIA ignores the cutting
            // type.
            if (modelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
                return System.Convert.ToInt32(4 * diameter);
            else if (cuttingType == LorvaraCellBeamProfileCuttingType.Single)
                return System.Convert.ToInt32(3 * diameter);
            else
                return System.Convert.ToInt32(2 * diameter);
        }

        // 1
        private static LorvaraCellBeamModelResourceData FloorComposite_BS5950_Cellbeam()
        {
            // Entry keyed (FloorComposite, UBPFC, BritishStandards, UK), with composite design on
            // and continuous construction over a 17000 span.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorComposite;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Continuous;
            // Configuration Page.
            res.Span = 17000;
            res.FloorSide1Spacing = 3000;
            res.FloorSide2Spacing = 3000;
            // Load settings.
            res.ImposedOccupancyLoad = 0.004;
            res.ImposedPartitionsLoad = 0.001;
            res.ConstructionLoad = 0.0005;
            res.CeilingServiecesFinishesLoad = 0.0006;
            res.BuildingType = LorvaraBuildingType.Residential;
            // Deflection.
            res.NaturalFreqLimit = 4;
            res.ImposedDeflectionLimit = 360;
            res.ImposedAsPermanentRatio = 0.33;
            // Fire and composite design settigns.
            res.FireDesign = true;
            // The deck slab set next comes from GetDefaultSlabSettings for UBPFC under British
            // Standards: depth 130, sheet 1.2, deck yield 280, bearing length 0, mesh area 142,
            // wet density 2400. Its studs are welded 19 by 95, with 2 per trough or group in the
            // end zones.
            res.CompositeDesign = true;
            // Slab data.
            res.SlabData = GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType.UBPFC,
                LorvaraSlabType.Deck, res.DesignCode, res.ECAnnexType);
            // Stud data
            res.StudData = GetDefaultStudDetails(LorvaraStudType.Welded, LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                LorvaraDesignCodeType.BritishStandards, LorvaraECAnnexType.UK);
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorComposite;
            // Top and bottom tees differ here: 322.5 with table index 42 on top, 399.6 with index
            // 31 below. The Eurocode composite entries instead take their equal tees from
            // GetDefaultECFloorCompositeRibbonCutSecDim.
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 450;
            res.ProfileData.Spacing = 650;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 375;
            res.ProfileData.TopTeeLeftDepth = 322.5;
            res.ProfileData.TopTeeRightDepth = 322.5;
            res.ProfileData.BotTeeLeftDepth = 399.6;
            res.ProfileData.BotTeeRightDepth = 399.6;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 42;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 31;
            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            // All three default spacings are 0, and no Top, Bottom or Axial position array is
            // built for this entry.
            res.RestraintsData.DefaultTopSpacing = 0;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InUpward;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;

            return res;
        }

        // 2
        private static LorvaraCellBeamModelResourceData FloorNonComposite_BS5950_FENVAVIA()
        {
            // FENVAVIA non-composite floor for British Standards. It has no studs, so GetStudData
            // returns null for it.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.FENVAVIA;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Continuous;
            // Configuration Page.
            res.Span = 7000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0035;
            res.ImposedPartitionsLoad = 0.001;
            res.ConstructionLoad = 0.0005;
            res.CeilingServiecesFinishesLoad = 0.0005;
            res.BuildingType = LorvaraBuildingType.Residential;
            // Deflection.
            res.NaturalFreqLimit = 3;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0.33;
            // Fire and composite design settigns.
            res.FireDesign = true;
            // The deck slab set below is built for FENVAVIA: depth 305, sheet 1.25, deck yield
            // 350, bearing length 50 and, under British Standards, mesh area 393.
            res.CompositeDesign = false;
            // Composite design is off, but the plug composite flag is on for FENVAVIA.
            res.FENVAVIAPlugComposite = true;
            // Slab data.
            res.SlabData = GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType.FENVAVIA,
                LorvaraSlabType.Deck, res.DesignCode, res.ECAnnexType);
            // Stud data
            res.StudData = null;
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            // The bottom tee uses the single-sided ribbon cut section type, which only the
            // FENVAVIA entries use. The Eurocode FENVAVIA builder sets the same geometry values.
            res.ProfileData.Diameter = 150;
            res.ProfileData.Spacing = 300;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 200;
            res.ProfileData.TopTeeLeftDepth = 200;
            res.ProfileData.TopTeeRightDepth = 200;
            res.ProfileData.BotTeeLeftDepth = 123.7;
            res.ProfileData.BotTeeRightDepth = 123.7;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 34;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut_SinglebeamSingleSided;
            res.ProfileData.BotSecTableIndex = 17;
            // Automation.
            res.AutomateData = GetDefaultFENVAVIAAutomateData();
            // Restraints.

            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            // Top and bottom restraints are both Free here, whereas the UBPFC floor entries
            // restrain the top.
            res.RestraintsData.DefaultTopSpacing = 0;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;

            return res;
        }

        // 3
        private static LorvaraCellBeamModelResourceData FloorNonComposite_BS5950_Cellbeam()
        {
            // This builder is registered under FloorNonCompositeFENVAVIA with a UBPFC beam. The
            // BeamModelType key is what separates it from the FENVAVIA entry with the same template.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Continuous;
            // Configuration Page.
            res.Span = 9000;
            // Side spacings of 17000 with non-perpendicular sides. The two transverse beams are
            // described by three parallel arrays, each sized to TransverseBeamCount, which is 2.
            res.FloorSide1Spacing = 17000;
            res.FloorSide2Spacing = 17000;
            res.Side1Perpendicular = false;
            res.Side2Perpendicular = false;
            res.TransverseBeamCount = 2;
            res.TransverseBeamLocation = new double[2];
            // The transverse beams sit at 3000 and 6000, splitting the 9000 span into thirds. The
            // top restraint positions further down are copied from these values.
            res.TransverseBeamLocation[0] = 3000;
            res.TransverseBeamLocation[1] = 6000;
            res.TransverseBeamMass = new double[2];
            res.TransverseBeamMass[0] = 50;
            res.TransverseBeamMass[1] = 50;
            res.TransverseBeamSide = new int[2];
            res.TransverseBeamSide[0] = 3;
            res.TransverseBeamSide[1] = 3;
            // Load settings.
            res.ImposedOccupancyLoad = 0.004;
            res.ImposedPartitionsLoad = 0.001;
            res.ConstructionLoad = 0.0005;
            res.CeilingServiecesFinishesLoad = 0.0006;
            res.BuildingType = LorvaraBuildingType.Residential;
            // Deflection.
            res.NaturalFreqLimit = 4;
            res.ImposedDeflectionLimit = 360;
            res.ImposedAsPermanentRatio = 0.33;
            // Fire and composite design settigns.
            res.FireDesign = true;
            // Composite design is off, yet stud data is still built through GetDefaultStudDetails:
            // welded 19 by 95 studs, one per trough or group in each of the three zones.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType.UBPFC,
                LorvaraSlabType.Deck, res.DesignCode, res.ECAnnexType);
            // Stud data
            res.StudData = GetDefaultStudDetails(LorvaraStudType.Welded, LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite,
                        LorvaraDesignCodeType.BritishStandards, LorvaraECAnnexType.UK);
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 400;
            res.ProfileData.Spacing = 750;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 375;
            res.ProfileData.TopTeeLeftDepth = 460.9;
            res.ProfileData.TopTeeRightDepth = 460.9;
            res.ProfileData.BotTeeLeftDepth = 460.9;
            res.ProfileData.BotTeeRightDepth = 460.9;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 17;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 17;
            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            // The default top spacing of 3000 equals the gap between the two transverse beams.
            res.RestraintsData.DefaultTopSpacing = 3000;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;
            // Three top restraints. The first two take the transverse beam positions, which must
            // already be set above; the third gets no x here, only its k.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(3);
            res.RestraintsData.Top[0].x = res.TransverseBeamLocation[0];
            res.RestraintsData.Top[1].x = res.TransverseBeamLocation[1];
            // Factor 
            res.RestraintsData.Top[0].k = 1.0;
            res.RestraintsData.Top[1].k = 1.0;
            res.RestraintsData.Top[2].k = 1.0;

            return res;
        }

        // 4
        private static LorvaraCellBeamModelResourceData StandardRafter_BS5950_Cellbeam()
        {
            // Roof entry with Individual construction, wind and minimum dead loads, and a zero
            // natural frequency limit and permanent ratio, over a 30000 span.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 30000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0003;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            // The roof slab holds only SlabType Continuous. GetSlabData returns this object for a
            // Continuous lookup; for any other slab type it falls back to a fresh default.
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 625;
            res.ProfileData.Spacing = 835;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 805;
            res.ProfileData.TopTeeLeftDepth = 483.9;
            res.ProfileData.TopTeeRightDepth = 483.9;
            res.ProfileData.BotTeeLeftDepth = 483.9;
            res.ProfileData.BotTeeRightDepth = 483.9;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 24;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 24;
            // Automate
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            // 17 top restraints. The loop stops one short, so entries 0 to 15 get x = 1800, 3600,
            // ... 28800, all inside the 30000 span, and entry 16 gets only its k.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(17);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            // Five bottom restraints with four explicit positions; the fifth gets only its k.
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (9000);
            res.RestraintsData.Bottom[1].x = (14400);
            res.RestraintsData.Bottom[2].x = (16200);
            res.RestraintsData.Bottom[3].x = (21600);

            // k is set after the positions, on every top and bottom entry, including the ones that
            // have no x.
            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            // The Axial array is created here with a single entry before its k of 0.85 is set.
            res.RestraintsData.Axial = LorvaraRestraintData.CreateArray(1);
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 5
        private static LorvaraCellBeamModelResourceData Curved_BS5950_Cellbeam()
        {
            // Same loads and restraint layout as the standard rafter, except wind 0.0009 and
            // deflection limit 250. The profile adds the curved geometry type and a radius of
            // 37000.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 30000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;

            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0003;
            res.WindDownLoad = 0.0009;
            res.WindUpLoad = 0.0009;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 250;
            res.ImposedAsPermanentRatio = 0;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_Curved;
            res.ProfileData.Diameter = 625;
            res.ProfileData.Spacing = 835;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 706.6;
            res.ProfileData.TopTeeLeftDepth = 517.2;
            res.ProfileData.TopTeeRightDepth = 517.2;
            res.ProfileData.BotTeeLeftDepth = 517.2;
            res.ProfileData.BotTeeRightDepth = 517.2;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 21;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 21;
            // Radius is set only on the curved entries in this catalogue.
            res.ProfileData.Radius = 37000;
            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(17);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));
            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (9000);
            res.RestraintsData.Bottom[1].x = (14400);
            res.RestraintsData.Bottom[2].x = (16200);
            res.RestraintsData.Bottom[3].x = (21600);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Axial = LorvaraRestraintData.CreateArray(1);
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 6
        private static LorvaraCellBeamModelResourceData CantileverStandard_BS5950_Cellbeam()
        {
            // Cantilever entry: span 15000, deflection limit 100 and the Cantilever flag set. Its
            // restraint arrays are shorter than those of the 30000 roof entries.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 15000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0002;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 100;
            res.ImposedAsPermanentRatio = 0;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            //cantilever
            res.Cantilever = true;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 650;
            res.ProfileData.Spacing = 850;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 700;
            res.ProfileData.TopTeeLeftDepth = 488.6;
            res.ProfileData.TopTeeRightDepth = 488.6;
            res.ProfileData.BotTeeLeftDepth = 488.6;
            res.ProfileData.BotTeeRightDepth = 488.6;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 25;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 25;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;
            int index;
            // Six top restraints. Entries 0 to 4 get x from 1800 to 9000, and entry 5 gets only a
            // k.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(6);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            // Bottom positions are 1800, 3600, 7200 and 10800; the fifth entry has no x.
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (1800);
            res.RestraintsData.Bottom[1].x = (3600);
            res.RestraintsData.Bottom[2].x = (7200);
            res.RestraintsData.Bottom[3].x = (10800);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            // These overrides must follow the loop that sets every k to 1.0, or they would be
            // overwritten. The first and last top entries end at 0.85.
            res.RestraintsData.Top[0].k = 0.85;
            res.RestraintsData.Top[5].k = 0.85;
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            // The second bottom restraint, at 3600, ends at 0.85; the others stay at 1.0.
            res.RestraintsData.Bottom[1].k = 0.85;
            return res;
        }

        // 7
        private static LorvaraCellBeamModelResourceData CantileverTapered_BS5950_Cellbeam()
        {
            // Same loads and restraints as the standard cantilever; only the profile differs,
            // using the tapered geometry type.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 15000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0002;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 100;
            res.ImposedAsPermanentRatio = 0;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            //cantilever
            res.Cantilever = true;
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_Tapered;
            // Tapered profiles are described by support offset, deep and shallow depths and a
            // spacing-to-diameter ratio instead of a fixed spacing and four tee depths. Their
            // section is set through Taperedsectype and TaperedsecIndex.
            res.ProfileData.SupportOffset = 1580;
            res.ProfileData.Diameter = 425;
            res.ProfileData.TaperDeepDepth = 1039;
            res.ProfileData.TaperShallowDepth = 550;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 0;
            res.ProfileData.TaperSpacingOverDia = 1.51;
            res.ProfileData.Taperedsectype = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TaperedsecIndex = 30;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(6);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (1800);
            res.RestraintsData.Bottom[1].x = (3600);
            res.RestraintsData.Bottom[2].x = (7200);
            res.RestraintsData.Bottom[3].x = (10800);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            res.RestraintsData.Top[0].k = 0.85;
            res.RestraintsData.Top[5].k = 0.85;
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Bottom[1].k = 0.85;
            return res;
        }

        // 8
        private static LorvaraCellBeamModelResourceData RoofMonoPitch_BS5950_Cellbeam()
        {
            // No wind or minimum dead load. The bottom restraint type is Built_InUpward, and only
            // the top position array is built.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 15000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0005;
            res.WindDownLoad = 0;
            res.WindUpLoad = 0;
            res.MinDeadLoad = 0;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            // cantilever
            res.Cantilever = false;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_Tapered;
            res.ProfileData.SupportOffset = 0;
            res.ProfileData.Diameter = 300;
            res.ProfileData.TaperDeepDepth = 573.89;
            res.ProfileData.TaperShallowDepth = 390;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 0;
            res.ProfileData.TaperSpacingOverDia = 1.49;
            res.ProfileData.Taperedsectype = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TaperedsecIndex = 57;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InUpward;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            // Nine top restraints. Entries 0 to 7 get x from 1800 to 14400, below the 15000 span.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(9);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 9
        private static LorvaraCellBeamModelResourceData RoofDoubleTaper_BS5950_Cellbeam()
        {
            // Double tapered roof with its deep end on the left and a support offset of 2000. Its
            // restraints follow the standard rafter layout.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.BritishStandards;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 30000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0003;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.MinDeadLoad = 0;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            // cantilever
            res.Cantilever = false;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_DoubleTapered;
            // DoubleTaperedDeepEnd is set only on the double taper entries.
            res.ProfileData.DoubleTaperedDeepEnd = LorvaraCellBeamDoubleTaperedDeepEnd.Left;
            res.ProfileData.SupportOffset = 2000;
            res.ProfileData.Diameter = 400;
            res.ProfileData.TaperDeepDepth = 926.54;
            res.ProfileData.TaperShallowDepth = 525;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 0;
            res.ProfileData.TaperSpacingOverDia = 1.48;
            res.ProfileData.Taperedsectype = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TaperedsecIndex = 26;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(17);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (9000);
            res.RestraintsData.Bottom[1].x = (14400);
            res.RestraintsData.Bottom[2].x = (16200);
            res.RestraintsData.Bottom[3].x = (21600);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 10
        private static LorvaraCellBeamModelResourceData FloorComposite_EC_Cellbeam(LorvaraECAnnexType annex)
        {
            // Shared by all three annexes. Besides the key, the values that depend on the annex
            // are the construction load and, through the slab, the mesh labels.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorComposite;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = annex;
            res.ConstructionType = LorvaraCellBeamConstructionType.Continuous;
            // Configuration Page.
            res.Span = 17000;
            res.FloorSide1Spacing = 3000;
            res.FloorSide2Spacing = 3000;
            // Load settings.
            res.ImposedOccupancyLoad = 0.004;
            res.ImposedPartitionsLoad = 0.001;
            // Ireland gets 0.001 and UK and Netherland 0.00075, where the British Standards
            // composite entry uses 0.0005.
            res.ConstructionLoad = annex == LorvaraECAnnexType.Ireland ? 0.001 : 0.00075;
            res.CeilingServiecesFinishesLoad = 0.0006;
            res.BuildingType = LorvaraBuildingType.Residential;
            // Deflection.
            res.NaturalFreqLimit = 4;
            res.ImposedDeflectionLimit = 360;
            res.ImposedAsPermanentRatio = 0.33;
            // ImposedLoadReduction and Cat are set only by Eurocode builders; none of the British
            // Standards builders assign them.
            res.ImposedLoadReduction = false;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.A_domestic_residential;
            // Fire and composite design settigns.
            res.FireDesign = true;
            // For Eurocodes the deck slab gets wet density 2550, dry 2450 and grade text from
            // class C35_45. Its mesh area uses the Netherland labels for Netherland and the other
            // pair for UK and Ireland.
            res.CompositeDesign = true;
            // Slab data.
            res.SlabData = GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType.UBPFC,
                LorvaraSlabType.Deck, res.DesignCode, res.ECAnnexType);
            // Stud data
            res.StudData = GetDefaultStudDetails(LorvaraStudType.Welded, LorvaraCellBeamSingleBeamModelTemplate.FloorComposite,
                        LorvaraDesignCodeType.Eurocodes, LorvaraECAnnexType.UK);
            //Geometry Profile
            res.ProfileData = GetDefaultECFloorCompositeRibbonCutSecDim();

            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            // Restraints match the British Standards composite entry: zero default spacings and no
            // position arrays.
            res.RestraintsData.DefaultTopSpacing = 0;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InUpward;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;

            return res;
        }

        // 11
        private static LorvaraCellBeamModelResourceData FloorNonComposite_EC_FENVAVIA(LorvaraECAnnexType annex)
        {
            // FENVAVIA non-composite floor for Eurocodes. Apart from the annex-dependent construction
            // load and the category, it matches the British Standards FENVAVIA entry.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.FENVAVIA;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = annex;
            res.ConstructionType = LorvaraCellBeamConstructionType.Continuous;
            // Configuration Page.
            res.Span = 7000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0035;
            res.ImposedPartitionsLoad = 0.001;
            // Same annex rule as the other Eurocode floors: 0.001 for Ireland, otherwise 0.00075.
            res.ConstructionLoad = annex == LorvaraECAnnexType.Ireland ? 0.001 : 0.00075;
            res.CeilingServiecesFinishesLoad = 0.0005;
            res.BuildingType = LorvaraBuildingType.Residential;
            // Deflection.
            res.NaturalFreqLimit = 3;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0.33;
            // Category A_domestic_residential is used by every Eurocode floor entry, and H_roofs
            // by the Eurocode roof and cantilever entries.
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.A_domestic_residential;
            // Fire and composite design settigns.
            res.FireDesign = true;
            res.CompositeDesign = false;
            res.FENVAVIAPlugComposite = true;
            // Slab data.
            res.SlabData = GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType.FENVAVIA,
                LorvaraSlabType.Deck, res.DesignCode, res.ECAnnexType);
            // Stud data
            res.StudData = null;
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 150;
            res.ProfileData.Spacing = 300;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 200;
            res.ProfileData.TopTeeLeftDepth = 200;
            res.ProfileData.TopTeeRightDepth = 200;
            res.ProfileData.BotTeeLeftDepth = 123.7;
            res.ProfileData.BotTeeRightDepth = 123.7;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 34;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut_SinglebeamSingleSided;
            res.ProfileData.BotSecTableIndex = 17;

            // Automation.
            res.AutomateData = GetDefaultFENVAVIAAutomateData();
            // Restraints.

            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 0;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;

            return res;
        }

        // 12
        private static LorvaraCellBeamModelResourceData FloorNonComposite_EC_Cellbeam(LorvaraECAnnexType annex)
        {
            // Eurocode counterpart of the UBPFC non-composite floor, keyed by the annex argument.
            // Its transverse beams and top restraints are the same as in the British Standards
            // version.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = annex;
            res.ConstructionType = LorvaraCellBeamConstructionType.Continuous;
            // Configuration Page.
            res.Span = 9000;
            res.FloorSide1Spacing = 17000;
            res.FloorSide2Spacing = 17000;
            res.Side1Perpendicular = false;
            res.Side2Perpendicular = false;
            res.TransverseBeamCount = 2;
            res.TransverseBeamLocation = new double[2];
            res.TransverseBeamLocation[0] = 3000;
            res.TransverseBeamLocation[1] = 6000;
            res.TransverseBeamMass = new double[2];
            res.TransverseBeamMass[0] = 50;
            res.TransverseBeamMass[1] = 50;
            res.TransverseBeamSide = new int[2];
            res.TransverseBeamSide[0] = 3;
            res.TransverseBeamSide[1] = 3;
            // Load settings.
            res.ImposedOccupancyLoad = 0.004;
            res.ImposedPartitionsLoad = 0.001;
            res.ConstructionLoad = annex == LorvaraECAnnexType.Ireland ? 0.001 : 0.00075;
            // This load is 0.0005 here, against 0.0006 in the British Standards version of this
            // floor.
            res.CeilingServiecesFinishesLoad = 0.0005;
            res.BuildingType = LorvaraBuildingType.Residential;
            // Deflection.
            res.NaturalFreqLimit = 4;
            res.ImposedDeflectionLimit = 360;
            res.ImposedAsPermanentRatio = 0.33;
            res.ImposedLoadReduction = false;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.A_domestic_residential;
            // Fire and composite design settigns.
            res.FireDesign = true;
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = GetDefaultSlabSettings(LorvaraCellBeamSingleBeamModelType.UBPFC,
                LorvaraSlabType.Deck, res.DesignCode, res.ECAnnexType);
            // Stud data.
            res.StudData = new LorvaraCellBeamStudResourceData();
            // Unlike the other floor builders, this one creates the stud data directly and fills
            // only the zone fractions and counts. Type, diameter, height, strength and spacing
            // keep the values a new object starts with.
            res.StudData.ZoneLengthsOverSpan = new double[3];
            res.StudData.ZoneLengthsOverSpan[0] = 0.25;
            res.StudData.ZoneLengthsOverSpan[1] = 0.5;
            res.StudData.ZoneLengthsOverSpan[2] = 0.25;

            res.StudData.NumberInTroughOrGroup = new double[3];
            res.StudData.NumberInTroughOrGroup[0] = 1;
            res.StudData.NumberInTroughOrGroup[1] = 1;
            res.StudData.NumberInTroughOrGroup[2] = 1;

            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 400;
            res.ProfileData.Spacing = 750;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 375;
            res.ProfileData.TopTeeLeftDepth = 460.9;
            res.ProfileData.TopTeeRightDepth = 460.9;
            res.ProfileData.BotTeeLeftDepth = 460.9;
            res.ProfileData.BotTeeRightDepth = 460.9;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 17;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 17;
            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 3000;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Free;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;
            // Top positions are copied from TransverseBeamLocation, so those assignments must stay
            // above this point. The third entry gets no x.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(3);
            res.RestraintsData.Top[0].x = res.TransverseBeamLocation[0];
            res.RestraintsData.Top[1].x = res.TransverseBeamLocation[1];
            // Factor 
            res.RestraintsData.Top[0].k = 1.0;
            res.RestraintsData.Top[1].k = 1.0;
            res.RestraintsData.Top[2].k = 1.0;

            return res;
        }

        // 13
        private static LorvaraCellBeamModelResourceData StandardRafter_EC_UK_Cellbeam()
        {
            // Base for the UK, Ireland and Netherland rafter entries; the other two call it and
            // change only the annex.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 30000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0003;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            // Snow load is set only in the Eurocode roof and cantilever entries.
            res.SnowLoad = 0.0004;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.H_roofs;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 625;
            res.ProfileData.Spacing = 835;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 805;
            // Tee depth 450.8 and table index 29 differ from the British Standards rafter, which
            // uses 483.9 and 24; the rest of the geometry is the same.
            res.ProfileData.TopTeeLeftDepth = 450.8;
            res.ProfileData.TopTeeRightDepth = 450.8;
            res.ProfileData.BotTeeLeftDepth = 450.8;
            res.ProfileData.BotTeeRightDepth = 450.8;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 29;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 29;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            // Same 17-entry top and 5-entry bottom layout as the British Standards rafter, with
            // positions and k values set the same way.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(17);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (9000);
            res.RestraintsData.Bottom[1].x = (14400);
            res.RestraintsData.Bottom[2].x = (16200);
            res.RestraintsData.Bottom[3].x = (21600);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Axial = LorvaraRestraintData.CreateArray(1);
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 14
        private static LorvaraCellBeamModelResourceData Curved_EC_UK_Cellbeam()
        {
            // The profile takes the tee depth 483.9 and table index 24 used by the British
            // Standards rafter, with the first opening at 704.7 and the same 37000 radius.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 30000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;

            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0003;
            res.WindDownLoad = 0.0009;
            res.WindUpLoad = 0.0009;
            res.SnowLoad = 0.0004;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 250;
            res.ImposedAsPermanentRatio = 0;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.H_roofs;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_Curved;
            res.ProfileData.Diameter = 625;
            res.ProfileData.Spacing = 835;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 704.7;
            res.ProfileData.TopTeeLeftDepth = 483.9;
            res.ProfileData.TopTeeRightDepth = 483.9;
            res.ProfileData.BotTeeLeftDepth = 483.9;
            res.ProfileData.BotTeeRightDepth = 483.9;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 24;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 24;
            res.ProfileData.Radius = 37000;
            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(17);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));
            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (9000);
            res.RestraintsData.Bottom[1].x = (14400);
            res.RestraintsData.Bottom[2].x = (16200);
            res.RestraintsData.Bottom[3].x = (21600);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Axial = LorvaraRestraintData.CreateArray(1);
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 15 
        private static LorvaraCellBeamModelResourceData CantileverStandard_EC_UK_Cellbeam()
        {
            // Larger profile than the British Standards cantilever: diameter 700, spacing 900 and
            // first opening at 750, with table index 24.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 15000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0002;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.SnowLoad = 0.0004;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 100;
            res.ImposedAsPermanentRatio = 0;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.H_roofs;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;

            // The Cantilever flag is set for both cantilever templates and explicitly cleared for
            // the mono-pitch and double taper roofs. The rafter and curved entries leave it
            // unassigned.
            res.Cantilever = true;

            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings;
            res.ProfileData.Diameter = 700;
            res.ProfileData.Spacing = 900;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 750;
            res.ProfileData.TopTeeLeftDepth = 504.5;
            res.ProfileData.TopTeeRightDepth = 504.5;
            res.ProfileData.BotTeeLeftDepth = 504.5;
            res.ProfileData.BotTeeRightDepth = 504.5;
            res.ProfileData.TopSecType = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TopSecTableIndex = 24;
            res.ProfileData.BotSecTyp = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.BotSecTableIndex = 24;
            // Automation.
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints.
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(6);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (1800);
            res.RestraintsData.Bottom[1].x = (3600);
            res.RestraintsData.Bottom[2].x = (7200);
            res.RestraintsData.Bottom[3].x = (10800);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            res.RestraintsData.Top[0].k = 0.85;
            res.RestraintsData.Top[5].k = 0.85;
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Bottom[1].k = 0.85;
            return res;
        }

        // 16
        private static LorvaraCellBeamModelResourceData CantileverTapered_EC_UK_Cellbeam()
        {
            // Differs from the British Standards tapered cantilever in deep depth (1497.11 against
            // 1039) and section index (16 against 30); loads and restraints match.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 15000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0002;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.SnowLoad = 0.0004;
            res.MinDeadLoad = 0.00015;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 100;
            res.ImposedAsPermanentRatio = 0;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.H_roofs;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;

            res.Cantilever = true;

            //Geometry Profile
            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_Tapered;
            res.ProfileData.SupportOffset = 1580;
            res.ProfileData.Diameter = 425;
            res.ProfileData.TaperDeepDepth = 1497.11;
            res.ProfileData.TaperShallowDepth = 550;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 0;
            res.ProfileData.TaperSpacingOverDia = 1.51;
            res.ProfileData.Taperedsectype = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TaperedsecIndex = 16;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Built_InUpward;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(6);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(5);
            res.RestraintsData.Bottom[0].x = (1800);
            res.RestraintsData.Bottom[1].x = (3600);
            res.RestraintsData.Bottom[2].x = (7200);
            res.RestraintsData.Bottom[3].x = (10800);

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            res.RestraintsData.Top[0].k = 0.85;
            res.RestraintsData.Top[5].k = 0.85;
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Bottom[1].k = 0.85;
            return res;
        }

        // 17
        private static LorvaraCellBeamModelResourceData RoofMonoPitch_EC_UK_Cellbeam()
        {
            // Same profile and top restraints as the British Standards mono-pitch, with snow load
            // 0.0004 and category H_roofs added.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 15000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0005;
            res.WindDownLoad = 0;
            res.WindUpLoad = 0;
            res.SnowLoad = 0.0004;
            res.MinDeadLoad = 0;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.H_roofs;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            // cantilever
            res.Cantilever = false;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_Tapered;
            res.ProfileData.SupportOffset = 0;
            res.ProfileData.Diameter = 300;
            res.ProfileData.TaperDeepDepth = 573.89;
            res.ProfileData.TaperShallowDepth = 390;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 0;
            res.ProfileData.TaperSpacingOverDia = 1.49;
            res.ProfileData.Taperedsectype = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TaperedsecIndex = 57;
            // Automation
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 0;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InUpward;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(9);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1800 * (index + 1));

            }

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // 18
        private static LorvaraCellBeamModelResourceData RoofDoubleTaper_EC_UK_Cellbeam()
        {
            // Depths 900 and 500 and index 27 differ from the British Standards double taper, and
            // the restraint layout uses a denser 1200 grid on both flanges.
            LorvaraCellBeamModelResourceData res = new LorvaraCellBeamModelResourceData();
            // Globals.
            res.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper;
            res.BeamModelType = LorvaraCellBeamSingleBeamModelType.UBPFC;
            res.DesignCode = LorvaraDesignCodeType.Eurocodes;
            res.ECAnnexType = LorvaraECAnnexType.UK;
            res.ConstructionType = LorvaraCellBeamConstructionType.Individual;
            // Configuration Page.
            res.Span = 30000;
            res.FloorSide1Spacing = 6000;
            res.FloorSide2Spacing = 6000;
            res.Side1Perpendicular = true;
            res.Side2Perpendicular = true;
            // Load settings.
            res.ImposedOccupancyLoad = 0.0006;
            res.ImposedPartitionsLoad = 0;
            res.ConstructionLoad = 0;
            res.CeilingServiecesFinishesLoad = 0.0003;
            res.WindDownLoad = 0.001;
            res.WindUpLoad = 0.001;
            res.SnowLoad = 0.0004;
            res.MinDeadLoad = 0;
            res.BuildingType = LorvaraBuildingType.NonResidential;
            // Deflection.
            res.NaturalFreqLimit = 0;
            res.ImposedDeflectionLimit = 200;
            res.ImposedAsPermanentRatio = 0;
            res.Cat = Engineering.Eurocode.LorvaraEC.LorvaraECCategoryOfLoadedArea.H_roofs;
            // Fire and composite design settigns.
            res.CompositeDesign = false;
            // Slab data.
            res.SlabData = new LorvaraCellBeamSlabResourceData();
            res.SlabData.SlabType = LorvaraSlabType.Continuous;
            // cantilever
            res.Cantilever = false;
            //Geometry Profile

            res.ProfileData.Template = LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper;
            res.ProfileData.ProfileGeometryType = LorvaraCellBeamProfileGeometryType.WebOpenings_DoubleTapered;
            res.ProfileData.DoubleTaperedDeepEnd = LorvaraCellBeamDoubleTaperedDeepEnd.Left;
            res.ProfileData.SupportOffset = 2000;
            res.ProfileData.Diameter = 400;
            res.ProfileData.TaperDeepDepth = 900;
            res.ProfileData.TaperShallowDepth = 500;
            res.ProfileData.FirstWebOpeningDistanceToLeftSupport = 0;
            res.ProfileData.TaperSpacingOverDia = 1.48;
            res.ProfileData.Taperedsectype = LorvaraCrossSectionType.RibbonCut;
            res.ProfileData.TaperedsecIndex = 27;
            // Automatin
            res.AutomateData = GetDefaultCellAutomateData();
            // Restraints
            res.RestraintsData = new LorvaraCellBeamRestraintsResourceData();
            res.RestraintsData.DefaultTopSpacing = 1800;
            res.RestraintsData.DefaultBottomSpacing = 3600;
            res.RestraintsData.DefaultAxialSpacing = 0;
            res.RestraintsData.TopType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.BottomType = LorvaraBeamRestraintType.Built_InLateral;
            res.RestraintsData.AxialType = LorvaraBeamRestraintType.Free;
            int index;
            // Top and bottom both get 23 entries. One loop fills x for entries 0 to 21 of both
            // arrays, at 1200, 2400, ... 26400, leaving entry 22 of each with only its k. The loop
            // bound reads Top.Length, so the two arrays must keep the same size.
            res.RestraintsData.Top = LorvaraRestraintData.CreateArray(23);
            res.RestraintsData.Bottom = LorvaraRestraintData.CreateArray(23);
            for (index = 0; index < res.RestraintsData.Top.Length - 1; index++)
            {
                res.RestraintsData.Top[index].x = (1200 * (index + 1));
                res.RestraintsData.Bottom[index].x = (1200 * (index + 1));
            }

            for (index = 0; index < res.RestraintsData.Top.Length; index++)
            {
                res.RestraintsData.Top[index].k = 1.0;
            }
            for (index = 0; index < res.RestraintsData.Bottom.Length; index++)
            {
                res.RestraintsData.Bottom[index].k = 1.0;
            }
            res.RestraintsData.Axial[0].k = 0.85;
            return res;
        }

        // Ireland

        // 19
        private static LorvaraCellBeamModelResourceData StandardRafter_EC_Ireland_Cellbeam()
        {
            // Builds a fresh UK rafter entry and re-keys it to Ireland. Every other value,
            // including construction load 0 and snow load 0.0004, stays as in the UK entry.
            LorvaraCellBeamModelResourceData res = StandardRafter_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Ireland;
            return res;
        }

        // 20
        private static LorvaraCellBeamModelResourceData Curved_EC_Ireland_Cellbeam()
        {
            // A fresh UK curved entry re-keyed to Ireland. It is a separate object from the stored
            // UK entry, so editing one through GetData leaves the other unchanged.
            LorvaraCellBeamModelResourceData res = Curved_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Ireland;
            return res;
        }

        // 21
        private static LorvaraCellBeamModelResourceData CantileverStandard_EC_Ireland_Cellbeam()
        {
            // Re-keyed copy of the UK standard cantilever, restraint arrays and 0.85 overrides
            // included.
            LorvaraCellBeamModelResourceData res = CantileverStandard_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Ireland;
            return res;
        }

        // 22
        private static LorvaraCellBeamModelResourceData CantileverTapered_EC_Ireland_Cellbeam()
        {
            // Re-keyed copy of the UK tapered cantilever; the profile with deep depth 1497.11
            // carries over.
            LorvaraCellBeamModelResourceData res = CantileverTapered_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Ireland;
            return res;
        }

        // 23
        private static LorvaraCellBeamModelResourceData RoofMonoPitch_EC_Ireland_Cellbeam()
        {
            // Re-keyed copy of the UK mono-pitch roof, with its nine top restraints.
            LorvaraCellBeamModelResourceData res = RoofMonoPitch_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Ireland;
            return res;
        }

        // 24
        private static LorvaraCellBeamModelResourceData RoofDoubleTaper_EC_Ireland_Cellbeam()
        {
            // Re-keyed copy of the UK double taper roof, with its 23-entry top and bottom arrays.
            LorvaraCellBeamModelResourceData res = RoofDoubleTaper_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Ireland;
            return res;
        }

        // Netherland

        // 25
        private static LorvaraCellBeamModelResourceData StandardRafter_EC_Netherland_Cellbeam()
        {
            // Netherland entries are built the same way. None of their values depend on this
            // annex, because their slabs are Continuous and skip the mesh step.
            LorvaraCellBeamModelResourceData res = StandardRafter_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Netherland;
            return res;
        }

        // 26
        private static LorvaraCellBeamModelResourceData Curved_EC_Netherland_Cellbeam()
        {
            // Re-keyed copy of the UK curved roof, radius 37000 included.
            LorvaraCellBeamModelResourceData res = Curved_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Netherland;
            return res;
        }

        // 27
        private static LorvaraCellBeamModelResourceData CantileverStandard_EC_Netherland_Cellbeam()
        {
            // Re-keyed copy of the UK standard cantilever.
            LorvaraCellBeamModelResourceData res = CantileverStandard_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Netherland;
            return res;
        }

        // 28
        private static LorvaraCellBeamModelResourceData CantileverTapered_EC_Netherland_Cellbeam()
        {
            // Re-keyed copy of the UK tapered cantilever.
            LorvaraCellBeamModelResourceData res = CantileverTapered_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Netherland;
            return res;
        }

        // 29
        private static LorvaraCellBeamModelResourceData RoofMonoPitch_EC_Netherland_Cellbeam()
        {
            // Re-keyed copy of the UK mono-pitch roof.
            LorvaraCellBeamModelResourceData res = RoofMonoPitch_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Netherland;
            return res;
        }

        // 30
        private static LorvaraCellBeamModelResourceData RoofDoubleTaper_EC_Netherland_Cellbeam()
        {
            // Re-keyed copy of the UK double taper roof; it is the last entry
            // BuildDefaultTemplateData adds before the Netherland FENVAVIA floor.
            LorvaraCellBeamModelResourceData res = RoofDoubleTaper_EC_UK_Cellbeam();
            res.ECAnnexType = LorvaraECAnnexType.Netherland;
            return res;
        }
    }
}
