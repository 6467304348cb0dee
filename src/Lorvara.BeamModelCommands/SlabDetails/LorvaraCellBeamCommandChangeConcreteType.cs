/*
 * Sets the concrete type on the slab and then resets the type-dependent slab details from the
 * template's slab data. The template data is looked up through the shared Templates manager using
 * the model's template, beam type, design code and annex. Only the slab data group is refreshed.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;
using SlabStudEnums = Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails {
    public class LorvaraCellBeamCommandChangeConcreteType : LorvaraCellBeamModelCommand {

        public static readonly string KEY = LorvaraConcreteSlabBase.__ConcreteType;
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The slab is cast directly to the concrete slab base, so a model whose slab is not
            // concrete throws InvalidCastException.
            var slab = (LorvaraConcreteSlabBase)model.SlabDetails;
            slab.ConcreteType = (LorvaraConcreteType)parameter;
            // Templates must already be set; the slab data it returns is the source of the reset
            // values.
            LorvaraCellBeamSlabResourceData slabData = Templates.GetTemplateSlabDetails(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType) ;
            // The reset runs after the new type is stored, so it applies details for that type.
            LorvaraCellBeamSlabDataFactory.ResetConcreteTypeDetails(model.SlabDetails, model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType,true, slabData);

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.SlabData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
