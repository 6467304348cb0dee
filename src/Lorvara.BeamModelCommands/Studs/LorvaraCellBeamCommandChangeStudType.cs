/*
 * Sets the stud type and then resets the type-dependent arrangement values from the template's
 * stud data. That data is looked up through the shared Templates manager using the template, beam
 * type, design code and annex. Only the stud data group is refreshed.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudType : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudType";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            var arrangement = model.CellBeam.StudArrangement ;
            var type = (LorvaraStudType)parameter;
            // The type is stored before the reset so the reset works from the new type.
            arrangement.Type = type;

            // Templates must already be set; the template stud data supplies the values used by
            // the reset.
            LorvaraCellBeamStudResourceData templateStud = Templates.GetTemplateStudsArrangment(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType) ;
            Lorvara.BeamConfigurations.LorvaraCellBeamStudDataFactory.ResetType(model.CellBeam.StudArrangement, model.Template, model.DesignCode, model.ECAnnexType, templateStud);

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
