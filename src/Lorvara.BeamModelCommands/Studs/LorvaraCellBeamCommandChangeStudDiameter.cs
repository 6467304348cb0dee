/*
 * Stores a new stud diameter on the beam's stud arrangement and refreshes only the stud data
 * group.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudDiameter : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudDiameter";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The parameter must be a boxed double; nothing else about the arrangement is
            // recalculated here.
            model.CellBeam.StudArrangement.Diameter = (double)parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData ;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups [0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
