/*
 * Sets the section steel grade of a tapered profile by casting the profile to the tapered
 * controller and the parameter to SteelGrade.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeTaperedSecGradeType
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "TaperedSecGradeType";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            ((LorvaraCellBeamTaperedGometryProfileController)model.GetProfile()).
                SetTaperedSecGradeType((SteelGrade)parameter);

            // Unlike the top and bottom grade commands, this command makes no S355 check for
            // automated models, and it names only ProfileData in the result.
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
