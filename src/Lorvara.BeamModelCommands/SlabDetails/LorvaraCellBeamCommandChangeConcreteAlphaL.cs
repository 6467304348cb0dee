/*
 * Sets the concrete slab's AlphaL from the parameter and asks for the slab data group to be
 * refreshed, with no late tasks.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails {
    public class LorvaraCellBeamCommandChangeConcreteAlphaL : LorvaraCellBeamModelCommand {

        /// <summary>
        /// The key is taken from the slab class's own name constant, so the command and the slab
        /// property share one identifier.
        /// </summary>
        public static readonly string KEY = LorvaraConcreteSlabBase.__AlphaL;
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The parameter must be a boxed double; a boxed int or any other type throws
            // InvalidCastException on unboxing.
            model.GetConcreteSlab().AlphaL = (double)parameter;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.SlabData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
