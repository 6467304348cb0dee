using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.FloorRoofLoadings
{
    /// <summary>
    /// Sets the construction load. The parameter must be a boxed double.
    /// </summary>
    public class LorvaraCellBeamCommandChangeConstructionLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ConstructionLoad;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.ConstructionLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }

    /// <summary>
    /// Sets the ceiling, services and finishes load. The parameter must be a boxed double.
    /// </summary>
    public class LorvaraCellBeamCommandChangeCeilingServiecesFinishesLoad : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__CeilingServiecesFinishesLoad;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.CeilingServiecesFinishesLoad = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.FloorRoofLoadingData);
        }
    }
}
