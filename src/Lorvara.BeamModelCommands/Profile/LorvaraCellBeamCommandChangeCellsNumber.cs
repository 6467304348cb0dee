 /*
  * Sets the total number of web openings on the profile from a boxed int.
  */
 namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{

    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeCellsNumber
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "CellsNumber";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The count goes to WebOpeningTotalNumber as given. SetMaxCellNo is the command that
            // derives the count from GetMaxOpeningsPossible instead.
            int count = (int)parameter;
            model.GetProfile().WebOpeningTotalNumber = count;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
