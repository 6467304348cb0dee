/*
 * Sets the top section steel grade and rejects any grade but S355 for an automated model. It then
 * revises the top flange restraint.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    using Lorvara.Core.Exceptions;

    public class LorvaraCellBeamCommandChangeTopSecGradeType
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__TopSecGradeType;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            SteelGrade grade = (SteelGrade)parameter;
            // The check comes before the assignment, so a rejected grade leaves the profile and
            // the restraints untouched. The thrown error carries the caption "Invalid input" and
            // this command's key.
            if (model.IsAutomated())
            {
                if (grade != SteelGrade.S355)
                    throw new LorvaraCellBeamCommandException(
                        "S355 should be used for automation.", "Invalid input", this.Key);
            }

            model.GetProfile().TopSecGradeType = grade;

            // Unlike the bottom grade command, this one also revises the top flange restraint and
            // names RestraintsData in the result.
            this.ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
