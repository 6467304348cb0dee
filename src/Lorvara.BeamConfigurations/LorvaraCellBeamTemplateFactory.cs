/*
 * Builds default cell beam models and template projects from stored per-template resource data.
 * Both project methods name a project after the design code and annex and fill it through
 * CreateNew. CreateNew wraps SetDefault between setting Initiating true and back to false.
 * SetDefault fetches the resource record, copies its fields onto the model and adds transverse
 * beams. It then builds geometry, automation, restraint, slab, stud and load case data from
 * factories, and the later ones read values set earlier.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.ProductDataResources;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelExtensions;
namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamTemplateFactory
    {
        /// <summary>
        /// Produces one General-type model for each template value except Empty, each named after
        /// its template value.
        /// </summary>
        public LorvaraCellBeamProject CreateCellProject(LorvaraDesignCodeType code, LorvaraECAnnexType annex)
        {
            LorvaraCellBeamProject project = new LorvaraCellBeamProject();
            // The name joins the text of the code and annex values with Templates;
            // CreateFENVAVIAProject builds the same name.
            project.Name = code + annex.ToString() + "Templates";
            project.DesignCode = code;
            project.ECAnnexType = annex;
            foreach (LorvaraCellBeamSingleBeamModelTemplate template in
              System.Enum.GetValues(typeof(LorvaraCellBeamSingleBeamModelTemplate)))
            {
                if (template != LorvaraCellBeamSingleBeamModelTemplate.Empty)
                {
                    LorvaraSingleBeamModel beamModel = this.CreateNew(
                        template, LorvaraCellBeamSingleBeamModelType.General, code, annex);
                    beamModel.Name = template.ToString();
                    project.AddNewModel(null, beamModel);
                }
            }
            return project;
        }
        /// <summary>
        /// Unlike CreateCellProject, this holds only the FENVAVIAComposite template as an
        /// OptimizedBeam, and its model keeps the "BayUnit" name set in SetDefault.
        /// </summary>
        public LorvaraCellBeamProject CreateFENVAVIAProject(LorvaraDesignCodeType code, LorvaraECAnnexType annex)
        {
            LorvaraCellBeamProject project = new LorvaraCellBeamProject();
            project.Name = code + annex.ToString() + "Templates";
            project.DesignCode = code;
            project.ECAnnexType = annex;
            // The project holds this single model, built from the FloorNonComposite template as an
            // OptimizedBeam.
            LorvaraSingleBeamModel beamModel = this.CreateNew(
                LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite, LorvaraCellBeamSingleBeamModelType.OptimizedBeam, code, annex);
            project.AddNewModel(null, beamModel);
            return project;
        }
        public LorvaraSingleBeamModel CreateNew(
            LorvaraCellBeamSingleBeamModelTemplate template,
            LorvaraCellBeamSingleBeamModelType beamType,
            LorvaraDesignCodeType designcode,
            LorvaraECAnnexType annex)
        {
            LorvaraSingleBeamModel model = new LorvaraSingleBeamModel();
            // Initiating is set true before SetDefault and false after it returns.
            model.Initiating = true;
            this.SetDefault(model, template, beamType, designcode, annex);
            model.Initiating = false;
            return model;
        }

        public void SetDefault(LorvaraSingleBeamModel model, LorvaraCellBeamSingleBeamModelTemplate template,
            LorvaraCellBeamSingleBeamModelType beamType, LorvaraDesignCodeType designcode, LorvaraECAnnexType annex)
        {
            // All default values come from this one record; the rest of the method copies from it
            // or passes its template, beam type, code and annex to the factories.
            LorvaraCellBeamModelResourceData famData = LorvaraDefaultModelDataProvider.GetData(template, beamType, designcode, annex);


            model.ModelBeamType = famData.BeamModelType;
            model.Template = famData.Template;
            // Every model built here is named BayUnit; CreateCellProject later renames its models
            // after their template.
            model.Name = "BayUnit";
            model.CompanyName = famData.CompanyName;
            model.Engineer = famData.Engineer;
            model.ClientName = famData.ClientName;
            model.JobNo = famData.JobNo;
            model.Revision = famData.Revision;
            model.Reference = famData.Reference;
            model.DesignCode = famData.DesignCode;
            model.ECAnnexType = famData.ECAnnexType;
            model.CellBeam.EdgeElement = famData.EdgeElement;
            model.ConstructionType = famData.ConstructionType;
            model.CellBeam.Span = famData.Span;
            model.Side1Perpendicular = famData.Side1Perpendicular;
            model.Side2Perpendicular = famData.Side2Perpendicular;
            model.FloorSide1Spacing = famData.FloorSide1Spacing;
            model.FloorSide2Spacing = famData.FloorSide2Spacing;
            // Location, mass and side are read at the same index from three collections, so each
            // must hold at least TransverseBeamCount entries.
            for (int i = 0; i < famData.TransverseBeamCount; i++)
            {
                LorvaraTransverseBeam transverseBeam = new LorvaraTransverseBeam();
                transverseBeam.Location = famData.TransverseBeamLocation[i];
                transverseBeam.Mass = famData.TransverseBeamMass[i];
                // Side codes map 1 to Side1 and 2 to Side2; any other value, 0 or 3 for instance,
                // gives Both.
                switch (famData.TransverseBeamSide[i])
                {
                    case 1:
                        transverseBeam.Side = LorvaraBeamSides.Side1;
                        break;
                    case 2:
                        transverseBeam.Side = LorvaraBeamSides.Side2;
                        break;
                    default:
                        transverseBeam.Side = LorvaraBeamSides.Both;
                        break;
                }
                // Beams are appended, so running SetDefault on a model that already has transverse
                // beams adds to them.
                model.TransverseBeams.Add(transverseBeam);
            }
            model.ConstructionLoad = famData.ConstructionLoad;
            model.ImposedOccupancyLoad = famData.ImposedOccupancyLoad;
            model.ImposedPartitionsLoad = famData.ImposedPartitionsLoad;
            model.CeilingServiecesFinishesLoad = famData.CeilingServiecesFinishesLoad;
            model.SnowLoad = famData.SnowLoad;
            model.NonStrcturalScreedLoad = famData.NonStrcturalScreedLoad;
            model.WindDownLoad = famData.WindDownLoad;
            model.WindUpLoad = famData.WindUpLoad;
            model.MinDeadLoad = famData.MinDeadLoad;
            model.FireDesign = famData.FireDesign;
            model.FireMethod = famData.FireMethod;
            model.ImposedLoadReduction = famData.ImposedLoadReduction;
            model.BuildingType = famData.BuildingType;
            model.Cat = famData.Cat;
            model.NaturalFreqLimit = famData.NaturalFreqLimit;
            model.ImposedDeflectionLimit = famData.ImposedDeflectionLimit;
            model.ImposedAsPermanentRatio = famData.ImposedAsPermanentRatio;
            model.CellBeam.CompositeDesign = famData.CompositeDesign;
            model.CellBeam.FENVAVIAPlugComposite = famData.FENVAVIAPlugComposite;
            model.CellBeam.Cantilever = famData.Cantilever;
            model.CellBeam.Propped = famData.Propped;
            // Uses the span copied above, so the span must be set before this call.
            model.CellBeam.GeometryProfile = LorvaraCellBeamGeometryProfileFactory.CreateNew(famData.Template,
                    famData.BeamModelType, famData.DesignCode, famData.ECAnnexType, model.CellBeam.Span, null);
            model.CellBeam.AutomateOptions = LorvaraCellBeamAutomationOptionsDataFactory.CreateNew(famData.Template,
                famData.BeamModelType, famData.DesignCode, famData.ECAnnexType, null);
            model.CellBeam.Restraints = LorvaraCellBeamRestraintDataFactory.CreateNew(famData.Template,
                famData.BeamModelType, famData.DesignCode, famData.ECAnnexType, null);
            // The stud factory below also reads the transverse beam locations, the trough spacing
            // and the side flags and spacings, so it must run after the beam loop and the side
            // assignments.
            model.SlabDetails = LorvaraCellBeamSlabDataFactory.CreateNew(famData.SlabData.SlabType, famData.Template,
                famData.BeamModelType, famData.DesignCode, famData.ECAnnexType, null);
            // The stud arrangement is built for the same slab type the default data names for
            // SlabDetails.
            model.CellBeam.StudArrangement = LorvaraCellBeamStudDataFactory.CreateNew(famData.Template,
                famData.BeamModelType, famData.DesignCode, famData.ECAnnexType, model.CellBeam.Span,
                model.GetTranseverBeamLocations(), famData.SlabData.SlabType, model.Side1Perpendicular, model.Side2Perpendicular,
                model.FloorSide1Spacing, model.GetTroughSpacing(), null);
            // Load cases come last, built from the filled model, and are appended to any already
            // present.
            model.LoadCases.AddRange(LorvaraCellBeamLoadCasesDataFactory.CreateNew(model));
        }
    }
}
