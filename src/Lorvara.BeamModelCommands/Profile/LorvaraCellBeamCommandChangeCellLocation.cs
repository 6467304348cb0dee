/*
 * Moves one opening by setting its DistanceFromLeft. The opening is chosen by index from a
 * two-element object array.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeCellLocation
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "DistanceFromLeft";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The array is { index, distance }. For example, { 1, 1200.0 } assigns 1200.0 to the
            // opening at index 1, and the result names RestraintsData alongside ProfileData.
            object[] parameters = (object[])parameter;
            int idx = (int)parameters[0];
            double distanceFromLeft = (double)parameters[1];

            var profile = model.GetProfile();
            profile.Openings[idx].DistanceFromLeft = distanceFromLeft;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
