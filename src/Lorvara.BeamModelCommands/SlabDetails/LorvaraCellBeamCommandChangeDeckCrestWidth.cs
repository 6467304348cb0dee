/*
 * Writes a new crest width into the deck, then calls ReviseDeckVoids on the model and returns a
 * SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeDeckCrestWidth: LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSteelDeck.__CrestWidth;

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
           model.GetDeckSlab().Deck.CrestWidth = (double)parameter;
           // Runs after the assignment so that ReviseDeckVoids reads the new crest width rather
           // than the old one.
           ReviseDeckVoids(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
