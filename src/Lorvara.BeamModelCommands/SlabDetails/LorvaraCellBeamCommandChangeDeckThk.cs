/*
 * Sets the deck sheet thickness. For a standard deck it also rescales the deck weight in
 * proportion to thickness, using a standard deck resource with the same name as its reference;
 * custom decks keep their weight.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.ProductDataResources;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeDeckThk : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraSteelDeck.__SheetThickness;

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
			concreteDeckingSlab.Deck.SheetThickness =(double)parameter;
			// Custom decks skip this block, so their weight is left as entered.
			if (concreteDeckingSlab.StandardDeck)
			{
				//current matched deck
				var matchedDeckResource = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(concreteDeckingSlab.Country, concreteDeckingSlab.Deck.Name, concreteDeckingSlab.Deck.SheetThickness);

				// if there's no matched deck for this particular thickness, find the first steel deck of the same deck name
				if (matchedDeckResource == null)
				{
					matchedDeckResource = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(concreteDeckingSlab.Country, concreteDeckingSlab.Deck.Name);
				}

				var matchedDeckThickness = matchedDeckResource.SheetThickness;
				var matchedDeckWeight = matchedDeckResource.Weight;
				// Weight scales linearly with thickness from the reference entry: a resource with
				// thickness 0.9 and weight 0.1, given a new thickness of 1.2, yields 1.2 × 0.1 /
				// 0.9 ≈ 0.133.
				concreteDeckingSlab.Deck.Weight = concreteDeckingSlab.Deck.SheetThickness * matchedDeckWeight / matchedDeckThickness;
			}
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
