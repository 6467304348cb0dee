/*
 * Sets the concrete slab depth, then rechecks settings that depend on it: first EnPlugType, then
 * the composite design chain. Refreshing the slab data is followed by late beam-general, restraint
 * and misc refreshes.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails {
    public class LorvaraCellBeamCommandChangeConcreteDepth : LorvaraCellBeamModelCommand {

        public static readonly string KEY = "Concrete Depth";
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            model.GetConcreteSlab().Depth = (double)parameter;

            // EnPlugType is narrowed before the composite revision, so the composite checks see
            // the updated slab.
            ReviseEnPlugType(model);
            ReviseCompositeDesign(model);

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.SlabData;
            // A depth change can alter composite state and the template, so three further groups
            // are queued for a later refresh.
            var lateInvocationTasks = new[] { LorvaraCellBeamModelDataGroups.BeamGeneralData, LorvaraCellBeamModelDataGroups.RestraintsData, LorvaraCellBeamModelDataGroups.MiscData };

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
