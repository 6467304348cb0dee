/*
 * Sets the Length of one entry in the profile's Openings from a two-element object array of index
 * and value.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeCellLength
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "CellLength";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Element 0 must be a boxed int and element 1 a boxed double. Passing { 0, 600 }
            // fails, because the boxed int 600 cannot be unboxed as a double.
            object[] parameters = (object[])parameter;
            int idx = (int)parameters[0];
            double length = (double)parameters[1];

            var profile = model.GetProfile();
            profile.Openings[idx].Length = length;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
