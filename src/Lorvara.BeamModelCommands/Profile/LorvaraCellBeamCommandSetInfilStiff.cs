/*
 * Applies one web opening stiffener type to a list of openings. It then raises the infill
 * stiffener thickness to the minimum derived from both web thicknesses when needed, and revises
 * the composite design.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;
    using Lorvara.BeamDataTemplates;

    public class LorvaraCellBeamCommandSetInfilStiff
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "InfilStiff";

        public override string Key { get { return KEY; } }
        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            object[] def = (object[])parameter;
            // The parameter is { int[] locations, stiffener type }, and each location is passed in
            // turn to SetWebOpeningStiff. An empty array sets nothing, but the thickness check
            // below still runs.
            int[] location = (int[])def[0];

            for (int i = 0; i < location.Length; ++i)
            {
                profile.SetWebOpeningStiff(location[i], (LorvaraCellBeamCircularWebOpeningStiffType)def[1], false);
            }

            double minInfillThickness = LorvaraDefaultModelDataProvider.getInfil_Thk(model.GetTopSecWebThk(), model.GetBotSecWebThk());
            // The thickness is only ever raised. With a minimum of 8, a current 6 becomes 8 and a
            // current 10 stays, and nothing changes when the model has no infill stiffener.
            if(model.HasInfillStiff() &&  model.GetProfile().InfilStiffThk < minInfillThickness)
            {
                model.GetProfile().InfilStiffThk = minInfillThickness;
            }

            this.ReviseCompositeDesign(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }            
}
