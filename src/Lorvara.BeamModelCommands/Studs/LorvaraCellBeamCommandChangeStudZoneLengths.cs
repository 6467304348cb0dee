/*
 * Checks each proposed stud zone length against the span, then stores the array. Only the stud
 * data group is refreshed.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudZoneLengths : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudZoneLengths";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            var arrangement = model.CellBeam.StudArrangement ;
            var lengths = (double[])parameter ;

            // Every length must be greater than zero and no more than the span. For example, with
            // a 12000 span, the values 3000 and 12500 throw at the second value. An empty array
            // passes.
            for (int i = 0; i < lengths.Length ; i++) {
                if (lengths[i] <= 0 || lengths[i] > model.CellBeam.Span) {
                    // Throwing before the assignment leaves the existing zone lengths unchanged;
                    // the exception carries this command's Key.
                    throw new LorvaraCellBeamCommandException("Invalid value for stud zones.", "Error", this.Key);
                }
            }

            arrangement.ZoneLengths = lengths ;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
