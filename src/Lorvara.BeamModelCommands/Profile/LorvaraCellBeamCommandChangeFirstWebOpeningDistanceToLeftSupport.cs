/*
 * Sets the distance from the left support to the first web opening, then revises the automatic
 * infills.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeFirstWebOpeningDistanceToLeftSupport
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__FirstWebOpeningDistanceToLeftSupport;
        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The distance must be a boxed double. The infill revision runs after this assignment,
            // so it sees the new value.
            model.GetProfile().FirstWebOpeningDistanceToLeftSupport = (double)parameter;

            this.ReviseAutoInfills(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
