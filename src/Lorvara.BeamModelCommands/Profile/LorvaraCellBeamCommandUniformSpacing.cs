/*
 * Switches uniform opening spacing on or off and chooses the model beam type from the flag. When
 * spacing is turned on, it sets the maximum opening count.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandUniformSpacing
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "UniformSpacing";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            bool uniformSpacing = (bool)parameter;
            // true gives Default and false gives Composite. Turning uniform spacing off therefore
            // also changes the model type that SetSecTypeAndIndex checks before updating tee
            // depths.
            model.ModelBeamType = uniformSpacing ? LorvaraCellBeamSingleBeamModelType.Default : LorvaraCellBeamSingleBeamModelType.Composite;
            model.GetProfile().UniformSpacing = uniformSpacing;

            if (uniformSpacing)
            {
                model.GetProfile().SetMaxWebOpeningNo();
            }

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
