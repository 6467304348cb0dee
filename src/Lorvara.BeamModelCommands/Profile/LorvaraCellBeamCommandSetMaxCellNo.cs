/*
 * Sets the number of web openings to the most the profile reports as possible. The parameter is
 * ignored.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandSetMaxCellNo
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetMaxCellNo";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // GetMaxOpeningsPossible is read from the profile's current state, so the count
            // matches whatever geometry the profile holds at the time of the call.
            model.GetProfile().WebOpeningTotalNumber = model.GetProfile().GetMaxOpeningsPossible();

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
