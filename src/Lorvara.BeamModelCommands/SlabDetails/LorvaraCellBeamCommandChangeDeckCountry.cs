using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.ProductDataResources;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	/// <summary>
	/// Switching the deck country replaces the whole deck with that country's first standard deck
	/// and resets stud spacing and deck voids.
	/// </summary>
	public class LorvaraCellBeamCommandChangeDeckCountry : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraSteelDeck.__Country;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
			var concreteDeckingSlab = model.GetDeckSlab();
			concreteDeckingSlab.Country= (LorvaraCountry)parameter;
			var country = concreteDeckingSlab.Country;

			// Takes the first listed deck, so an empty list for this country, beam type and code
			// throws here.
			var deckName = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckNameList(country, model.ModelBeamType, model.DesignCode)[0];
			var deckResourceData = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(country, deckName);

			LorvaraCellBeamSlabDataFactory.ResetDeckFromResourceData(model.GetDeckSlab().Deck, deckResourceData);
			// Stud spacing and deck voids depend on the newly loaded deck, so they must run after
			// the reset.
			LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement, model.GetSlabType(), model.Side1Perpendicular, model.Side2Perpendicular, model.FloorSide1Spacing, model.GetTroughSpacing());
			ReviseDeckVoids(model);
			// Stud data is reported as changed alongside slab data.
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData, new LorvaraCellBeamModelDataGroups[]{LorvaraCellBeamModelDataGroups.StudData});
		}
	}
}
