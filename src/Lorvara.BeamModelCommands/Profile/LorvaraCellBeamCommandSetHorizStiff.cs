/*
 * Defines horizontal stiffeners on the profile from a five-element object array passed to
 * SetHorizStiff.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;

    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandSetHorizStiff
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetHorizStiff";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            var profile = model.GetProfile();
            // Elements 0 to 2 must be boxed ints, and elements 3 and 4 must be strings. A string
            // element may be null, because casting null to string succeeds where unboxing null to
            // int does not.
            object[] def = (object[])parameter;

            profile.SetHorizStiff(
                (int)def[0],
                (int)def[1],
                (int)def[2],
                (string)def[3],
                (string)def[4]);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
