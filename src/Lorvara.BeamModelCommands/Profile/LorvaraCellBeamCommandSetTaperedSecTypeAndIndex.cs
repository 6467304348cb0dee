/*
 * Chooses the section of a tapered profile by cross-section type and index, taken from a
 * two-element object array.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandSetTaperedSecTypeAndIndex
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetTaperedSecTypeAndIndex";
        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            var profile = (LorvaraCellBeamTaperedGometryProfileController)model.GetProfile();
            // Element 0 is a LorvaraCrossSectionType and element 1 a boxed int. Unlike
            // SetSecTypeAndIndex, this command does not revise the deck voids, EnPlug type or
            // restraints.
            object[] definition = (object[])parameter;

            profile.SetTaperedSecDim(
                (LorvaraCrossSectionType)definition[0],
                (int)definition[1]);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
