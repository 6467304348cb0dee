/*
 * Sets the bottom angle of a tapered profile. Any LorvaraCellBeamArgumentException raised by the
 * profile is rethrown as a command exception that carries the same message, the caption "Error"
 * and this command's key.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;
    using Lorvara.Core.Exceptions;

    public class LorvaraCellBeamCommandChangeBotAngle
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetBotAngle";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            try
            {
                ((LorvaraCellBeamTaperedGometryProfileController)model.GetProfile()).SetBotAngle((double)parameter);
                return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                    LorvaraCellBeamModelDataGroups.BeamGeneralData);
            }
            catch (Lorvara.Core.Exceptions.LorvaraCellBeamArgumentException ex)
            {
                throw new Lorvara.Core.Exceptions.LorvaraCellBeamCommandException(
                    ex.Message, "Error", this.Key);
            }
        }
    }
}
