/*
 * Sets the deck's Continuous flag from a boolean parameter, copies the same value into
 * IncludeAsReinf, and returns a SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeDeckContinuous : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraSteelDeck.__Continuous;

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
			// The parameter must be a boxed bool; unboxing null or another type throws before
			// either flag changes.
			concreteDeckingSlab.Deck.Continuous = (bool)parameter;
			concreteDeckingSlab.Deck.IncludeAsReinf = (bool)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
