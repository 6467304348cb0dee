/*
 * Applies one bottom section depth to both arguments of SetBotSectionDepths. It then runs the deck
 * void, EnPlug type and auto infill revisions in that order, and names profile, general and slab
 * data in the result.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;

    using Lorvara.Core.Enums;
    using Lorvara.Core.Exceptions;

    public class LorvaraCellBeamCommandChangeBotDepth
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeBotDepth";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // A boxed int such as 300 fails this unboxing with InvalidCastException, so the caller
            // must pass a double such as 300.0.
            double botSectionDepth = (double)parameter;

            model.GetProfile().SetBotSectionDepths(botSectionDepth, botSectionDepth);

            this.ReviseDeckVoids(model);

            this.ReviseEnPlugType(model);

            this.ReviseAutoInfills(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
