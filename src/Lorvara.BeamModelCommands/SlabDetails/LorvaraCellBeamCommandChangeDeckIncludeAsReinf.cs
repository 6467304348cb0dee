/*
 * Sets the deck's IncludeAsReinf flag from a boolean parameter and copies it into Continuous, so
 * both flags end equal. This mirrors the Continuous command.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeDeckIncludeAsReinf : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraSteelDeck.__IncludeAsReinf;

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
			concreteDeckingSlab.Deck.IncludeAsReinf = (bool)parameter;
			// With the Continuous command doing the reverse, whichever of the two is changed, both
			// flags end up holding the same value.
			concreteDeckingSlab.Deck.Continuous= concreteDeckingSlab.Deck.IncludeAsReinf;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
