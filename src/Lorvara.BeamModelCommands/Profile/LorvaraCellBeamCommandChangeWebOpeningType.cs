namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.Core.Enums;

    /// <summary>
    /// Sets the type of one opening, picked by index, from a two-item object array:
    /// [0] = index (int), [1] = LorvaraWebOpeningType.
    /// </summary>
    public class LorvaraCellBeamCommandChangeWebOpeningType
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfileController.__WebOpeningType;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            object[] parameters = (object[])parameter;
            int idx = (int)parameters[0];
            LorvaraWebOpeningType type = (LorvaraWebOpeningType)parameters[1];

            model.GetProfile().SetWebOpeningType(idx, type);

            // Infills that were added automatically depend on the opening types.
            this.ReviseAutoInfills(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
