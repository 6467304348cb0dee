/*
 * Switches the model's design code and rebuilds the data that depends on it. Earlier output is
 * cleared, and for BS5950 Cat is taken from the template. Load cases, concrete details,
 * construction load and the imposed-as-permanent ratio are then reset, and a stud arrangement
 * whose type the new code does not allow is reset too. The command returns null instead of a
 * results object.
 */
using System;
using System.Linq;
using Lorvara.BeamConfigurations;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CommonData.Output;

namespace Lorvara.BeamModelCommands.ModelCommands.BayGeneralInfo
{
    public class LorvaraCellBeamCommandChangeDesignCode : LorvaraCellBeamModelCommand
    {
        #region Public Static Fileds

        public static readonly string KEY = LorvaraSingleBeamModel.__DesignCode;

        #endregion

        #region ICellBeamModelCommand Members

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.DesignCode = (LorvaraDesignCodeType)parameter;
            // Output computed under the old code is discarded.
            model.Output = null;

            // Only BS5950 copies Cat from the template model; every other code keeps the current
            // Cat.
            if (model.DesignCode == LorvaraDesignCodeType.BS5950)
            {
                var baseModel = Templates.GetTemplateModel(model);
                model.Cat = baseModel.Cat;
            }
            
            // This must follow the assignment above, since each lookup inside is keyed on
            // model.DesignCode.
            ReviseDesignCodeSwitch(model);

            // Studs are reset only when an arrangement exists and its type is not among the types
            // applicable under the new code. A null arrangement is left as it is.
            if (model.CellBeam.StudArrangement != null &&
                !model.GetApplicableStudTypes().Any(x => x == model.CellBeam.StudArrangement.Type))
            {
                var studResources = Templates.GetTemplateStudsArrangment(model.Template, model.ModelBeamType,
                    model.DesignCode, model.ECAnnexType);
                LorvaraCellBeamStudDataFactory.Reset(
                    model.CellBeam.StudArrangement, model.CellBeam.Span, model.GetTranseverBeamLocations(),
                    model.GetSlabType(), model.Side1Perpendicular, model.Side2Perpendicular,
                    model.FloorSide1Spacing, model.GetTroughSpacing(), studResources);
            }
            
            return null;
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Resets load cases first, then concrete type details from the new code's slab resources.
        /// Construction load and the imposed-as-permanent ratio are then taken from the template
        /// model.
        /// </summary>
        private void ReviseDesignCodeSwitch(LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamLoadCasesDataFactory.Reset(model);

            var slabResources = Templates.GetTemplateSlabDetails(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType);

            LorvaraCellBeamSlabDataFactory.ResetConcreteTypeDetails(model.SlabDetails, model.Template,
                model.ModelBeamType, model.DesignCode, model.ECAnnexType, false, slabResources);

            var baseModel = Templates.GetTemplateModel(model);
            LorvaraCellBeamSingleBeamModelFactory.ResetConstructionLoad(model, baseModel);
            LorvaraCellBeamSingleBeamModelFactory.ResetImposedAsPermanentRatio(model, baseModel);
        }

        #endregion
        
    }
}
