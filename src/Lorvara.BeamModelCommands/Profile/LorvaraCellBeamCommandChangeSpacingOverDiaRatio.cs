/*
 * Sets the opening spacing-to-diameter ratio of a tapered profile from a boxed double.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;

    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeSpacingOverDiaRatio
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeSpacingOverDiaRatio";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The profile must be a LorvaraCellBeamTaperedGometryProfileController. On any other
            // profile the cast below throws InvalidCastException and nothing is set.
            double spacingOverDia = (double)parameter;

            ((LorvaraCellBeamTaperedGometryProfileController)model.GetProfile()).SetTaperedOpeningSpacingOverDia(spacingOverDia);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
