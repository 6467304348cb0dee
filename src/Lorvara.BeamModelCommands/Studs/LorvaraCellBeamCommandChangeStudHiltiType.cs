/*
 * Sets the stud height to the standard height for a chosen stud type. Only Height is written here;
 * the stud type itself is not stored on the arrangement by this command. The stud data group is
 * refreshed afterwards.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.Studs {
    /// <summary>
    /// Unlike the plain height command, the value comes from the chosen type, not from the caller.
    /// </summary>
    public class LorvaraCellBeamCommandChangeStudHiltiType : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "ChangeStudHiltiType";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            var arrangement = model.CellBeam.StudArrangement;
            // The parameter must be a boxed LorvaraCellBeamHiltiStudType; the height comes from
            // the arrangement's standard table for that type.
            arrangement.Height = arrangement.GetStandardHiltiHeight((LorvaraCellBeamHiltiStudType)parameter);

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.StudData ;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups [0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
