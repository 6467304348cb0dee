/*
 * Sets PCUBarDia on the model's concrete slab from a double parameter, leaving other reinforcement
 * fields alone, and returns a SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCBarDia : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraConcreteSlabBase.__PCUBarDia;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    // Unboxing requires an exact double; null or another numeric type throws.
		    model.GetConcreteSlab().PCUBarDia = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
