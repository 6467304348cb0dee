/*
 * Writes a double parameter into the profile's TrailOpeningVertSpace as a keyed model command.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    /// <summary>
    /// Sets the vertical spacing on the profile; only profile data is reported.
    /// </summary>
    public class LorvaraCellBeamCommandChangeTrailOpeningVertSpace
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningVertSpace;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The parameter must be a boxed double; null or any other type throws on the cast and
            // leaves the profile unchanged.
            model.GetProfile().TrailOpeningVertSpace = (double)parameter;

            // No restraint revision follows, unlike the top grade command.
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
