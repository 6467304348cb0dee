/*
 * Stores a new stud height on the beam's stud arrangement and refreshes only the stud data group.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudHeight : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudHeight";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The parameter must be a boxed double; a height set here is not checked against any
            // standard table.
            model.CellBeam.StudArrangement.Height = (double)parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
