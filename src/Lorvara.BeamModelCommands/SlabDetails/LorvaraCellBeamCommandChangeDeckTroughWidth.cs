/*
 * Writes a new trough width into the deck, then calls ReviseDeckVoids on the model and returns a
 * SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeDeckTroughWidth: LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSteelDeck.__TroughWidth;

        public override string Key
        {
            get
            {
                return KEY;
            }
        }

        public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
        {
            // The parameter must be a boxed double or the unboxing cast throws.
            model.GetDeckSlab().Deck.TroughWidth = (double)parameter;
            // Must follow the assignment so that ReviseDeckVoids reads the updated trough width.
            ReviseDeckVoids(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
