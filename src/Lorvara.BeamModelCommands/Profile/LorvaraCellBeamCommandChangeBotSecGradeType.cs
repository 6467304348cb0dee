/*
 * Sets the bottom section steel grade, and refuses any grade other than S355 when the model is
 * automated.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    using Lorvara.Core.Exceptions;

    public class LorvaraCellBeamCommandChangeBotSecGradeType
        : LorvaraCellBeamModelCommand
    {
        /// <summary>
        /// The key is the profile's __BotSecGradeType constant, so it always equals that constant's
        /// value.
        /// </summary>
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__BotSecGradeType;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            SteelGrade grade = (SteelGrade)parameter;
            // For an automated model, any grade but S355 throws before the assignment below, so a
            // rejected value leaves the profile unchanged. A model that is not automated accepts
            // any grade.
            if (model.IsAutomated())
            {
                if (grade != SteelGrade.S355)
                    throw new LorvaraCellBeamCommandException(
                        "S355 should be used for automation.", "Invalid input", this.Key);
            }

            model.GetProfile().BotSecGradeType = grade;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
