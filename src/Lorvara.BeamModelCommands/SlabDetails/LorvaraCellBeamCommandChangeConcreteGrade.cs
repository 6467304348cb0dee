/*
 * Sets the concrete grade and then recalculates the cube and cylinder strengths from the model.
 * Only the slab data group is refreshed.
 */
using Lorvara.BeamModelCommands.ModelCommands;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails {
    public class LorvaraCellBeamCommandChangeConcreteGrade : LorvaraCellBeamModelCommand {

        public static readonly string KEY = LorvaraConcreteSlabBase.__ConcreteGrade;
        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            var concreteSlab = model.GetConcreteSlab();
            // The grade must be stored before the strength calculations run, because those
            // calculations are made on the model that now holds the new grade.
            concreteSlab.ConcreteGrade = (string)parameter;
            //Update cube strength
            var cubeStrength = model.CalcConcreteCubeStrength();
            concreteSlab.CubeStrength = cubeStrength;

            var cylinderStrength = model.CalcConcreteCylinderStrength();
            concreteSlab.CylinderStrength = cylinderStrength;

            LorvaraCellBeamModelDataGroups runTasksOn = LorvaraCellBeamModelDataGroups.SlabData;
            var lateInvocationTasks = new LorvaraCellBeamModelDataGroups[0];

            return new LorvaraCellBeamCommandResults(runTasksOn, lateInvocationTasks);
        }
    }
}
