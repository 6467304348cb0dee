/*
 * Applies one top section depth to both arguments of SetTopSectionDepths. It then runs the deck
 * void, EnPlug type and auto infill revisions in that order, and names profile, general and slab
 * data in the result.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;

    using Lorvara.Core.Enums;
    using Lorvara.Core.Exceptions;

    public class LorvaraCellBeamCommandChangeTopDepth
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeTopDepth";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The same value goes to both arguments, so 350.0 calls SetTopSectionDepths(350.0,
            // 350.0).
            double topSectionDepth = (double)parameter;
            model.GetProfile().SetTopSectionDepths(topSectionDepth, topSectionDepth);

            this.ReviseDeckVoids(model);

            this.ReviseEnPlugType(model);

            this.ReviseAutoInfills(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
