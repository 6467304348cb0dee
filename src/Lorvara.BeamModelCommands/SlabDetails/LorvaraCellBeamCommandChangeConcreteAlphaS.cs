/*
 * Sets the concrete slab's AlphaS from the parameter and asks only for the slab data group to be
 * refreshed afterwards.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails {
    public class LorvaraCellBeamCommandChangeConcreteAlphaS : LorvaraCellBeamModelCommand {

        /// <summary>
        /// The key reuses the slab class's name constant for AlphaS.
        /// </summary>
        public static readonly string KEY = LorvaraConcreteSlabBase.__AlphaS;
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // Unboxing requires an exact boxed double; any other boxed numeric type throws before
            // the slab is changed.
            var value = (double)parameter;
            model.GetConcreteSlab().AlphaS = value;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.SlabData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
