/*
 * Sets the precast unit name on the model's precast slab. For a standard unit it reloads the
 * unit's properties from the standard hollow-unit resource data. It then revises the composite
 * design for cell or plate beams, or the EnPlug type for plug beams, and finally revises the
 * top-flange restraint.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CellbeamResources.ResourceManagers;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangePCUnitName : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraPUConcreteSlab.__UnitName;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraPUConcreteSlab slab = model.GetPcuSlab();
            // The name is stored before the standard check, so the lookup below uses the new name.
            slab.UnitName = (string) parameter;

            if (slab.Standard)
            {
                LorvaraCellBeamPCUnitResourceData data = LorvaraCellBeamStandardHollowPCResourceManager.GetStandardHollowPCUnitByName(slab.UnitName);
                // Non-standard units keep the values they already had; only the name changes.
                LorvaraCellBeamSlabDataFactory.ResetPCUnitFromResourceData(slab,data);
            }

            if (model.IsCellOrPlate())
            {
                ReviseCompositeDesign(model);
            }
            else if (model.ModelBeamType == Core.Enums.LorvaraCellBeamSingleBeamModelType.Plug)
            {
                ReviseEnPlugType(model);
            }
            else
            {
                // The unit name and any reset data are already written when this throws for
                // another beam type.
                throw new System.NotSupportedException();
            }

            // Runs for both accepted beam types, after the composite or EnPlug revision.
            ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData,
                                                 LorvaraCellBeamModelDataGroups.BeamGeneralData,
                                                 LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
