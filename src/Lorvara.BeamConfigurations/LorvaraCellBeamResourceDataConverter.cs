/*
 * Captures live model objects as resource data: geometry profiles, restraints, steel decks,
 * concrete slabs and stud arrangements. Each ConvertToResourceData overload reads one source
 * object and fills a new data object. The geometry and restraint outputs carry the fields that the
 * profile and restraint factories' Reset methods read. The slab overload calls the deck overload
 * for decking slabs. The geometry overload branches on geometry type the same way the profile
 * factory does, so tapered profiles store taper depths and a single section, while other profiles
 * store top and bottom tees.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using System;
using System.Linq;

namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamResourceDataConverter
    {
        /// <summary>
        /// Fields shared by every geometry type are copied first. The type-specific block then
        /// fills either the tapered fields or the tee and section fields, and the other set keeps
        /// the data object's defaults.
        /// </summary>
        public static LorvaraCellBeamGeometryProfileResourceData ConvertToResourceData(LorvaraCellBeamSingleSegmentGeometryProfileController template)
        {
            LorvaraCellBeamGeometryProfileResourceData data = new LorvaraCellBeamGeometryProfileResourceData();
            data.ProfileGeometryType = template.ProfileGeometryType;

            data.Diameter = template.Diameter;
            data.Spacing = template.Spacing;
            data.SupportOffset = template.SupportOffset;

            data.CuttingType = template.CuttingType;

            data.UseV7TeeDepthLimit = template.UseV7TeeDepthLimit;

            data.RingStiffThk = template.RingStiffThk;
            data.RingStiffWidth = template.RingStiffWidth;
            data.FirstWebOpeningDistanceToLeftSupport = template.FirstWebOpeningDistanceToLeftSupport;

            // Tapered profiles record one grade and one section, so BotSecGradeType, the tee
            // depths and the top and bottom sections are left unset here. For DTapered the deep
            // end is recorded as well.
            if (template.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DTapered || template.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Tapered)
            {
                var taperedTemplate = (template as LorvaraCellBeamTaperedGometryProfileController);

                data.TopSecGradeType = taperedTemplate.TopSecGradeType;
                data.TaperSpacingOverDia = taperedTemplate.GetTaperedOpeningSpacingOverDia();
                if (taperedTemplate.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DTapered)
                    data.DoubleTaperedDeepEnd = ((LorvaraCellBeamDoubleTaperedGeometryProfileController)taperedTemplate).DoubleTaperedDeepEnd;
                double taperedShallowDepth, taperedDeepDepth;
                taperedTemplate.GetTaperedDepth(out taperedShallowDepth, out taperedDeepDepth);
                data.TaperShallowDepth = taperedShallowDepth;
                data.TaperDeepDepth = taperedDeepDepth;

                int secIndex;
                LorvaraCrossSectionType secType;
                taperedTemplate.GetTaperedSecDim(out secType, out secIndex);
                data.TaperedsecIndex = secIndex;
                data.Taperedsectype = secType;
            }
            else
            {
                data.TopSecGradeType = template.TopSecGradeType;
                data.BotSecGradeType = template.BotSecGradeType;

                data.TopTeeLeftDepth = template.TopTeeLeftDepth;
                data.TopTeeRightDepth = template.TopTeeRightDepth;
                data.BotTeeLeftDepth = template.BotTeeLeftDepth;
                data.BotTeeRightDepth = template.BotTeeRightDepth;

                data.TopSecGradeType = template.TopSecGradeType;
                data.BotSecGradeType = template.BotSecGradeType;

                // GetSecDim supplies the explicit flange and web dimensions, while the section
                // types and table indexes come from the separate getters. Both sets are stored, so
                // the profile factory can use either one depending on CuttingType.
                int topSecTableIndex, botSecTableIndex;
                LorvaraCrossSectionType topSecType, botSecType;
                double topflangeWidth, topflangeThk, topwebThk, topradius, botflangeWidth, botflangeThk, botwebThk, botradius;
                template.GetSecDim(out topflangeWidth, out topflangeThk, out topwebThk, out topradius, out topSecType, out topSecTableIndex,
                    out botflangeWidth, out botflangeThk, out botwebThk, out botradius, out botSecType, out botSecTableIndex);

                data.TopSecType = template.GetTopSecType();
                data.TopSecTableIndex = template.GetTopSecTableIndex();
                data.BotSecTyp = template.GetBotSecType();
                data.BotSecTableIndex = template.GetBotSecTableIndex();

                data.TopflangeWidth = topflangeWidth;
                data.TopflangeThk = topflangeThk;
                data.TopwebThk = topwebThk;
                data.Topradius = topradius;

                data.BotflangeWidth = botflangeWidth;
                data.BotflangeThk = botflangeThk;
                data.BotwebThk = botwebThk;
                data.Botradius = botradius;
            }

            // This check is separate from the tapered branch. A curved profile has already gone
            // through the non-tapered branch, so it ends up with tees, sections and its radius.
            if (template.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Curved)
            {
                var curvedTemplate = (template as LorvaraCellBeamCurvedGeometryProfileController);
                data.Radius = curvedTemplate.Radius;
            }

            return data;
        }

        /// <summary>
        /// Spacings and types are copied as values, and the three point arrays are passed through
        /// LorvaraRestraintData.CopyArray.
        /// </summary>
        public static LorvaraCellBeamRestraintsResourceData ConvertToResourceData(LorvaraBeamRestraints template)
        {
            var data = new LorvaraCellBeamRestraintsResourceData();
            data.DefaultAxialSpacing = template.DefaultAxialSpacing;
            data.DefaultBottomSpacing = template.DefaultBottomSpacing;
            data.DefaultTopSpacing = template.DefaultTopSpacing;
            data.AxialType = template.AxialType;
            data.BottomType = template.BottomType;
            data.TopType = template.TopType;
            data.Axial = Core.Model.LorvaraRestraintData.CopyArray(template.Axial);
            data.Bottom = Core.Model.LorvaraRestraintData.CopyArray(template.Bottom);
            data.Top = Core.Model.LorvaraRestraintData.CopyArray(template.Top);
            return data;
        }

        /// <summary>
        /// Copies the deck field by field. Standard and Propped are not set here because they
        /// belong to the decking slab, and the slab overload fills them afterwards.
        /// </summary>
        public static LorvaraCellBeamSteelDeckResourceData ConvertToResourceData(LorvaraSteelDeck from)
        {
            return new LorvaraCellBeamSteelDeckResourceData()
            {
                Country = from.Country,
                PublicId = from.PublicId,
                CrestWidth = from.CrestWidth,
                Name = from.Name,
                OverallDepthExcludingCrestStiffener = from.OverallDepthExcludingCrestStiffener,
                OverallDepthIncludingCrestStiffener = from.OverallDepthIncludingCrestStiffener,
                SheetThickness = from.SheetThickness,
                TroughSpacing = from.TroughSpacing,
                TroughWidth = from.TroughWidth,
                Weight = from.Weight,
                YieldingStrength = from.YieldingStrength,
                Continuous = from.Continuous,
                IncludeAsReinf = from.IncludeAsReinf
            };
        }

        /// <summary>
        /// The type-specific blocks run first. Decking stores the deck, precast and hollow core
        /// units store unit data, and hollow core also stores cell geometry. For any other slab
        /// type, Deck and PCData stay unset. The concrete, mesh and PCU reinforcement fields after
        /// these blocks are copied for every slab type.
        /// </summary>
        public static LorvaraCellBeamSlabResourceData ConvertToResourceData(LorvaraConcreteSlabBase templateSlab)
        {
            var slabData = new LorvaraCellBeamSlabResourceData();

            slabData.SlabType = templateSlab.SlabType;
            if (templateSlab.SlabType == LorvaraSlabType.Decking)
            {
                slabData.Deck = LorvaraCellBeamResourceDataConverter.ConvertToResourceData((templateSlab as LorvaraConcreteDeckingSlab).Deck);
                slabData.Deck.Standard = (templateSlab as LorvaraConcreteDeckingSlab).StandardDeck;
                slabData.Deck.Propped = (templateSlab as LorvaraConcreteDeckingSlab).ProppedDeck;
            }
            // HollowCoreUnit enters this block for the shared unit fields and then the nested
            // block for its cell and infill fields.
            if (templateSlab.SlabType == LorvaraSlabType.PrecastUnit || templateSlab.SlabType == LorvaraSlabType.HollowCoreUnit)
            {
                slabData.PCData = new LorvaraCellBeamPCUnitResourceData();
                slabData.PCData.UnitName = (templateSlab as LorvaraPUConcreteSlab).UnitName;
                slabData.PCData.PublicId = (templateSlab as LorvaraPUConcreteSlab).PublicId;
                slabData.PCData.Manufacturer = (templateSlab as LorvaraPUConcreteSlab).Manufacturer;
                slabData.PCData.Standard = (templateSlab as LorvaraPUConcreteSlab).Standard;
                slabData.PCData.UnitDepth = (templateSlab as LorvaraPUConcreteSlab).UnitDepth;
                slabData.PCData.UnitWeight = (templateSlab as LorvaraPUConcreteSlab).UnitWeight;
                if (templateSlab.SlabType == LorvaraSlabType.HollowCoreUnit)
                {
                    slabData.PCData.CellBreadth = (templateSlab as LorvaraHollowCorePUConcreteSlab).CellBreadth;
                    slabData.PCData.CellDepth = (templateSlab as LorvaraHollowCorePUConcreteSlab).CellDepth;
                    slabData.PCData.CellPitch = (templateSlab as LorvaraHollowCorePUConcreteSlab).CellPitch;
                    slabData.PCData.EndShearRes = (templateSlab as LorvaraHollowCorePUConcreteSlab).EndShearRes;
                    slabData.PCData.UnitBreadth = (templateSlab as LorvaraHollowCorePUConcreteSlab).UnitBreadth;
                    slabData.PCData.CellEdgeDistance = (templateSlab as LorvaraHollowCorePUConcreteSlab).CellEdgeDistance;
                    slabData.PCData.ConcreteInfillWidth = (templateSlab as LorvaraHollowCorePUConcreteSlab).ConcreteInfillWidth;
                }

            }
            slabData.ConcreteWetDensity = templateSlab.ConcreteWetDensity;
            slabData.ConcreteDryDensity = templateSlab.ConcreteDryDensity;
            slabData.Depth = templateSlab.Depth;
            slabData.ConcreteType = templateSlab.ConcreteType;
            slabData.Meshpy = templateSlab.Meshpy;
            slabData.MeshArea = templateSlab.MeshArea;
            slabData.CubeStrength = templateSlab.CubeStrength;
            slabData.CylinderStrength = templateSlab.CylinderStrength;
            slabData.ConcreteGrade = templateSlab.ConcreteGrade;
            slabData.AlphaS = templateSlab.AlphaS;
            slabData.AlphaL = templateSlab.AlphaL;

            slabData.EnPlugType = templateSlab.EnPlugType;
            slabData.BearingLength = templateSlab.BearingLength;
            slabData.PCUBarDia = templateSlab.PCUBarDia;
            slabData.PCUBarCentres = templateSlab.PCUBarCentres;
            slabData.PCUReinfYield = templateSlab.PCUReinfYield;
            slabData.PCUMeshArea = templateSlab.PCUMeshArea;
            slabData.PCUReinfType = templateSlab.PCUReinfType;

            return slabData;
        }

        /// <summary>
        /// Keeps only the first spacing and the first group count as defaults, and clones the full
        /// per-zone group counts. Absolute zone lengths are turned into fractions of their total so
        /// the data can be applied to another span. Spacings and NumberInTroughOrGroup need at
        /// least one entry, because index 0 is read directly.
        /// </summary>
        public static LorvaraCellBeamStudResourceData ConvertToResourceData(LorvaraStudArrangement templatedata)
        {
            LorvaraCellBeamStudResourceData studData = new LorvaraCellBeamStudResourceData();
            studData.Diameter = templatedata.Diameter;
            studData.Height = templatedata.Height;
            studData.UltimateTensileStrength = templatedata.UltimateTensileStrength;
            studData.Type = templatedata.Type;

            studData.DefaultSpacing = templatedata.Spacings[0];
            studData.DefaultNumberInTroughOrGroup = templatedata.NumberInTroughOrGroup[0];
            studData.NumberInTroughOrGroup = (double[])templatedata.NumberInTroughOrGroup.Clone();
            
            // For example, zone lengths 1.5, 6 and 1.5 sum to 9 and give fractions 1/6, 2/3 and
            // 1/6.
            double totalLength = 0;
            foreach (var l in templatedata.ZoneLengths)
            {
                totalLength += l;
            }
            studData.ZoneLengthsOverSpan = new double[templatedata.ZoneLengths.Length];
            for (int i = 0; i < templatedata.ZoneLengths.Length; ++i)
            {
                studData.ZoneLengthsOverSpan[i] = templatedata.ZoneLengths[i] / totalLength;
            }
            return studData;
        }
    }
}
