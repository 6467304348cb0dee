/*
 * Renames the deck slab's deck. For a standard deck, the name selects a standard deck resource for
 * the slab's country, which replaces the deck data; stud spacing and deck voids are then reset.
 * For a custom deck only the name string changes.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.ProductDataResources;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeDeckName : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = "ChangeDeckName";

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
			var deckName = (string)parameter;
			// The standard case goes through the resource manager, so the deck data comes from the
			// named resource rather than from what the user typed into other fields.
			if (concreteDeckingSlab.StandardDeck)
			{
				var standardDeckResource = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(concreteDeckingSlab.Country, deckName);
				LorvaraCellBeamSlabDataFactory.ResetDeckFromResourceData(model.GetDeckSlab().Deck, standardDeckResource);
				// Runs after the deck reset so that model.GetTroughSpacing() and ReviseDeckVoids
				// read the newly loaded deck data.
				LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement, model.GetSlabType(), model.Side1Perpendicular, model.Side2Perpendicular, model.FloorSide1Spacing, model.GetTroughSpacing());
				ReviseDeckVoids(model);
			}
			else
			{
				concreteDeckingSlab.Deck.Name = deckName;
			}
			// The result names SlabData plus StudData whichever branch ran.
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData, new LorvaraCellBeamModelDataGroups[]{LorvaraCellBeamModelDataGroups.StudData});
		}
	}
}
