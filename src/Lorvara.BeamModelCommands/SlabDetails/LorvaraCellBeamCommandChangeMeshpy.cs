/*
 * Sets the concrete slab's Meshpy value from a double parameter. No dependent data is recomputed,
 * and the result names only SlabData.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangeMeshpy : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraConcreteSlabBase.__Meshpy;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    // A parameter that is not a boxed double makes the unboxing cast throw.
		    model.GetConcreteSlab().Meshpy = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
