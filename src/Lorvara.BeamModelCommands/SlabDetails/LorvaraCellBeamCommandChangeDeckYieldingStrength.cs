/*
 * Sets the deck's yielding strength from a double parameter. Nothing else on the deck or model is
 * revised, and the result names only SlabData.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeDeckYieldingStrength : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraSteelDeck.__YieldingStrength;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
			// The parameter must be a boxed double; a boxed int would throw on unboxing.
			model.GetDeckSlab().Deck.YieldingStrength =  (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
