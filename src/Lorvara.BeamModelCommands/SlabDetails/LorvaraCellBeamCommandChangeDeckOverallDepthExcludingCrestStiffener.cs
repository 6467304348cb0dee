/*
 * Changes the deck's depth excluding the crest stiffener while keeping the stiffener height. It
 * does this by shifting the including depth by the same amount.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeDeckOverallDepthExcludingCrestStiffener : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSteelDeck.__OverallDepthExcludingCrestStiffener;

        public override string Key
        {
            get
            {
                return KEY;
            }
        }

        public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
        {
            var concreteDeckingSlab = model.GetDeckSlab();
            // The stiffener height is captured before the write, since afterwards the difference
            // would use the new excluding depth.
            var oldCrestStiffenerDepth = concreteDeckingSlab.Deck.OverallDepthIncludingCrestStiffener - concreteDeckingSlab.Deck.OverallDepthExcludingCrestStiffener;
            concreteDeckingSlab.Deck.OverallDepthExcludingCrestStiffener = (double)parameter;

            // Example: including 60 and excluding 55 give a height of 5; setting excluding to 70
            // makes including 75.
            concreteDeckingSlab.Deck.OverallDepthIncludingCrestStiffener = concreteDeckingSlab.Deck.OverallDepthExcludingCrestStiffener + oldCrestStiffenerDepth;
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
