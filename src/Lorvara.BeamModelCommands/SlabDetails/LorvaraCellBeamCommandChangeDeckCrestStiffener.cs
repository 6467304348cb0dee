/*
 * Sets the deck's overall depth including the crest stiffener. The stiffener depth is given on its
 * own and is added to the deck's current depth excluding the stiffener.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeDeckCrestStiffener: LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSteelDeck.__OverallDepthIncludingCrestStiffener;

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
            double depthCrest = (double)parameter;

            // The parameter is the stiffener depth, not a total: with 50 excluding and 5 passed,
            // the including depth becomes 55.
            concreteDeckingSlab.Deck.OverallDepthIncludingCrestStiffener = concreteDeckingSlab.Deck.OverallDepthExcludingCrestStiffener + depthCrest;
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
