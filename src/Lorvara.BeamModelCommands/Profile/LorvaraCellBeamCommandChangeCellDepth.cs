/*
 * Sets the Diameter of one entry in the profile's Openings. The entry and value come from a
 * two-element object array of index and value.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeCellDepth
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "CellDepth ";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Element 0 must be a boxed int index and element 1 a boxed double. For example, { 2,
            // 450.0 } sets the Diameter of the opening at index 2.
            object[] parameters = (object[])parameter;
            int idx = (int)parameters[0];
            double diameter = (double)parameters[1];

            var profile = model.GetProfile();
            profile.Openings[idx].Diameter = diameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
