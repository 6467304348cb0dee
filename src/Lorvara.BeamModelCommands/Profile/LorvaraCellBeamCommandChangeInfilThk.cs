/*
 * Sets the infill stiffener thickness on the profile from a boxed double, and names only
 * ProfileData in the result.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;

    public class LorvaraCellBeamCommandChangeInfilThk
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__InfilStiffThk;
        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // No minimum is applied here. SetInfilStiff, by contrast, raises the thickness to the
            // getInfil_Thk value when it is below it.
            model.GetProfile().InfilStiffThk = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
