/*
 * Recomputes stud spacing from the slab type, the two side-perpendicular flags, the side-1 floor
 * spacing and the trough spacing, ignoring the parameter. ReviseAfterGAChanges makes the same
 * reset call.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    public class LorvaraCellBeamCommandResetStudSpacing : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "ResetStudSpacing";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The inputs are read from the model as it stands now, so the perpendicular flags
            // should already be final.
            LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement, model.GetSlabType(), model.Side1Perpendicular, model.Side2Perpendicular, model.FloorSide1Spacing, model.GetTroughSpacing());

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
