/*
 * Replaces the per-trough or per-group stud counts, refreshes the stud data, and queues a late
 * slab data refresh.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandChangeStudNumberInTroughOrGroup : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "StudNumberInTroughOrGroup";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The parameter must be a double array; the array itself is assigned, not copied here.
            model.CellBeam.StudArrangement.NumberInTroughOrGroup = (double[])parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData;
            // Slab data is refreshed later, so slab-side values can follow the new stud counts.
            var lateInvocationTasks = new[] { LorvaraCellBeamModelDataGroups.SlabData };
            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
