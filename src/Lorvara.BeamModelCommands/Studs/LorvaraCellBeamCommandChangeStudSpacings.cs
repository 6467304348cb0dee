/*
 * Replaces the stud spacings with the given double array and refreshes only the stud data group.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudSpacings : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudSpacings";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The array passed in is assigned directly, and its length and values are not checked
            // here.
            model.CellBeam.StudArrangement.Spacings = (double[])parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData ;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups [0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
