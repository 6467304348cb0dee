/*
 * Sets the concrete slab's wet density from a boxed double and refreshes only the slab data group,
 * with no late tasks.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails {
    public class LorvaraCellBeamCommandChangeConcreteWetDensity : LorvaraCellBeamModelCommand {

        /// <summary>
        /// The key reuses the slab class's name constant for wet density, keeping the command and
        /// property identifiers aligned.
        /// </summary>
        public static readonly string KEY = LorvaraConcreteSlabBase.__ConcreteWetDensity;
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The parameter must be a boxed double or the cast throws.
            model.GetConcreteSlab().ConcreteWetDensity = (double)parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.SlabData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
