/*
 * Overwrites the deck weight directly with the given value, without the thickness-based rescaling
 * that the sheet thickness command applies to standard decks.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeDeckWeight : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraSteelDeck.__Weight;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
			// A later sheet thickness change on a standard deck replaces this value.
			model.GetDeckSlab().Deck.Weight = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
