/*
 * Stores the studs' ultimate tensile strength from a boxed double and refreshes only the stud data
 * group.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudTensileStrength : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudUltimateTensileStrength";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The key string differs from the class name; callers must use KEY, which is
            // "StudUltimateTensileStrength".
            model.CellBeam.StudArrangement.UltimateTensileStrength = (double)parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData ;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups [0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
