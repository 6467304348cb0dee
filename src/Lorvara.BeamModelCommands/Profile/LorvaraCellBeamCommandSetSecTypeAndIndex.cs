/*
 * Chooses two cross sections by type and index, and refreshes the tee maximum depths for Default
 * beams. It then revises the deck voids, EnPlug type, top flange restraint and auto infills in
 * that order.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandSetSecTypeAndIndex
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetSecTypeAndIndex";
        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            var profile = model.GetProfile();
            // The array holds a section type and int index at 0 and 1, another such pair at 2 and
            // 3, and at 4 the LorvaraCellBeamSectionPart used only by the tee depth update.
            object[] definition = (object[])parameter;

            profile.SetSecDim(
                (LorvaraCrossSectionType)definition[0],
                (int)definition[1],
                (LorvaraCrossSectionType)definition[2],
                (int)definition[3]);

            // For any model type other than Default, element 4 is never read, so a four-element
            // array is accepted there.
            if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.Default)
                profile.UpdateTeeSectionMaxDepths(profile.UseV7TeeDepthLimit, (LorvaraCellBeamSectionPart)definition[4]);

            this.ReviseDeckVoids(model);

            this.ReviseEnPlugType(model);

            this.ReviseTopFlangeRestraint(model);

            this.ReviseAutoInfills(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
