/*
 * Builds single-beam models and picks the default template that fits a beam's construction,
 * profile and use. CreateNew first tries the injected template manager and, if that yields a
 * model, copies it into a fresh instance; otherwise it asks a new template factory to build one.
 * GetTemplate is a pure lookup over construction type, composite flag, profile geometry and
 * cantilever flag. The static Reset methods copy chosen groups of values from a template model
 * onto an existing model and do nothing when that template model is null, so a failed lookup can
 * be passed straight in.
 */
using System;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// Holds one template manager for its lifetime; the static members do not use it and need no
    /// instance.
    /// </summary>
    public class LorvaraCellBeamSingleBeamModelFactory
    {
        private LorvaraCellBeamDefaultTemplateManager Templates { get; }

        /// <summary>
        /// The manager is stored as given with no null check; a null manager sends every CreateNew
        /// call to the template factory.
        /// </summary>
        public LorvaraCellBeamSingleBeamModelFactory(LorvaraCellBeamDefaultTemplateManager templateManager)
        {
            Templates = templateManager;
        }

        /// <summary>
        /// When useTemplate is false, or no manager was given, or the manager finds no match, the
        /// model comes from LorvaraCellBeamTemplateFactory instead.
        /// </summary>
        public LorvaraSingleBeamModel CreateNew(LorvaraCellBeamSingleBeamModelTemplate template, LorvaraCellBeamSingleBeamModelType beamType, LorvaraDesignCodeType designcode, LorvaraECAnnexType annex, bool useTemplate)
        {
            // Stays null unless the lookup runs and finds a model, and that alone selects the
            // branch below.
            LorvaraSingleBeamModel tmpModel = null;
            if (useTemplate)
            {
                if (Templates != null)
                {
                    tmpModel = Templates.FindTemplateModel(template, beamType, designcode, annex);
                }
            }

            LorvaraSingleBeamModel newModel;
            if (tmpModel != null)
            {
                // The returned model is a new instance written by tmpModel.CopyTo, not the model
                // the manager found.
                newModel = new LorvaraSingleBeamModel();
                // Initiating is raised only for the duration of CopyTo and cleared straight after,
                // so a returned model has it false.
                newModel.Initiating = true;
                tmpModel.CopyTo(newModel);
                newModel.Initiating = false;
            }
            else
            {
                LorvaraCellBeamTemplateFactory factory = new LorvaraCellBeamTemplateFactory();
                newModel = factory.CreateNew(template, beamType, designcode, annex);
            }
            return newModel;
        }

        /// <summary>
        /// Tests run top to bottom and the first match wins. HotRolled construction is settled by
        /// CompositeDesign alone, ignoring profile and cantilever. The PlateGirder cases ignore
        /// CompositeDesign: PlateGirder, WeldedSymmetric, cantilever gives CantileverStandard,
        /// while WeldedAsymmetric or WeldedAngle give FloorNonComposite even for a cantilever.
        /// </summary>
        public static LorvaraCellBeamSingleBeamModelTemplate GetTemplate(LorvaraCellBeamConstructionType ConstructionType, bool CompositeDesign, LorvaraCellBeamProfileGeometryType ProfileGeometryType, bool Cantilever)
        {
            if (ConstructionType == LorvaraCellBeamConstructionType.HotRolled && CompositeDesign)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.FloorComposite;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.HotRolled && !CompositeDesign)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.PlateGirder && ProfileGeometryType == LorvaraCellBeamProfileGeometryType.WeldedSymmetric && !Cantilever)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.PlateGirder && ProfileGeometryType == LorvaraCellBeamProfileGeometryType.WeldedSymmetric && Cantilever)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.PlateGirder && (ProfileGeometryType == LorvaraCellBeamProfileGeometryType.WeldedAsymmetric || ProfileGeometryType == LorvaraCellBeamProfileGeometryType.WeldedAngle))
            {
                return LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.PlateGirder && ProfileGeometryType == LorvaraCellBeamProfileGeometryType.WeldedTee && !Cantilever)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.PlateGirder && ProfileGeometryType == LorvaraCellBeamProfileGeometryType.WeldedTee && Cantilever)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            }
            if (ConstructionType == LorvaraCellBeamConstructionType.PlateGirder && ProfileGeometryType == LorvaraCellBeamProfileGeometryType.HotRolled)
            {
                return LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
            }
            // Any other beam takes the template of its use: a cantilever, a roof beam by its
            // geometry, or a floor beam by its composite flag.
            if (Cantilever)
                return ProfileGeometryType == LorvaraCellBeamProfileGeometryType.SingleTaper ? LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered : LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard;
            // Reached only when Cantilever is false, so an Individual cantilever never gets a roof
            // template; Individual with DoubleTaper gives RoofDoubleTaper, and an unlisted
            // geometry gives RoofStandardRafter.
            if (ConstructionType == LorvaraCellBeamConstructionType.Individual)
                return ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Curved ? LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam
                    : ProfileGeometryType == LorvaraCellBeamProfileGeometryType.SingleTaper ? LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch
                    : ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DoubleTaper ? LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper
                    : LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter;
            // Example: a PlateGirder with SingleTaper geometry that is not a cantilever passes
            // every earlier test and lands here, taking FloorComposite or FloorNonComposite by
            // CompositeDesign.
            return CompositeDesign ? LorvaraCellBeamSingleBeamModelTemplate.FloorComposite : LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite;
        }

        public static void ResetImposedDeflectionLimit(LorvaraSingleBeamModel model, LorvaraSingleBeamModel tmpModel)
        {
            if (tmpModel == null)
            {
                return;
            }
            model.ImposedDeflectionLimit = tmpModel.ImposedDeflectionLimit;
        }



        /// <summary>
        /// Copies the nine load values as they stand, ConstructionLoad included without the slab
        /// check of ResetConstructionLoad, so running this after that method replaces a zero it
        /// set.
        /// </summary>
        public static void ResetFloorLoading(LorvaraSingleBeamModel model, LorvaraSingleBeamModel tmpModel)
        {
            if (tmpModel == null)
            {
                return;
            }
            model.ConstructionLoad = tmpModel.ConstructionLoad;
            model.ImposedOccupancyLoad = tmpModel.ImposedOccupancyLoad;
            model.ImposedPartitionsLoad = tmpModel.ImposedPartitionsLoad;
            model.CeilingServiecesFinishesLoad = tmpModel.CeilingServiecesFinishesLoad;
            model.SnowLoad = tmpModel.SnowLoad;
            model.NonStrcturalScreedLoad = tmpModel.NonStrcturalScreedLoad;
            model.WindDownLoad = tmpModel.WindDownLoad;
            model.WindUpLoad = tmpModel.WindUpLoad;
            model.MinDeadLoad = tmpModel.MinDeadLoad;
        }

        /// <summary>
        /// ImposedAsPermanentRatio is copied here as well as by ResetImposedAsPermanentRatio.
        /// </summary>
        public static void ResetMisc(LorvaraSingleBeamModel model, LorvaraSingleBeamModel tmpModel)
        {
            if (tmpModel == null)
            {
                return;
            }
            model.BuildingType = tmpModel.BuildingType;
            model.Cat = tmpModel.Cat;
            model.FireDesign = tmpModel.FireDesign;
            model.ImposedLoadReduction = tmpModel.ImposedLoadReduction;
            model.NaturalFreqLimit = tmpModel.NaturalFreqLimit;
            model.ImposedAsPermanentRatio = tmpModel.ImposedAsPermanentRatio;
        }



        /// <summary>
        /// Reads model.SlabDetails, so the model's slab must already be set. A NoSlab model gets 0
        /// whatever the template holds; any other slab type takes the template's ConstructionLoad.
        /// </summary>
        public static void ResetConstructionLoad(LorvaraSingleBeamModel model, LorvaraSingleBeamModel tmpModel)
        {
            if (tmpModel == null)
            {
                return;
            }
            model.ConstructionLoad = model.SlabDetails.SlabType == LorvaraSlabType.NoSlab ? 0 : tmpModel.ConstructionLoad;
        }

        public static void ResetImposedAsPermanentRatio(LorvaraSingleBeamModel model, LorvaraSingleBeamModel tmpModel)
        {
            if (tmpModel == null)
            {
                return;
            }
            model.ImposedAsPermanentRatio = tmpModel.ImposedAsPermanentRatio;
        }
    }
}
