/*
 * Sets PCUReinfYield on the model's concrete slab from a double parameter and returns a SlabData
 * result without touching related fields.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCReinfYield : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraConcreteSlabBase.__PCUReinfYield;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    var concreteSlab = model.GetConcreteSlab();
		    // A parameter that is null or not a boxed double throws on unboxing before the field
		    // changes.
		    concreteSlab.PCUReinfYield = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
