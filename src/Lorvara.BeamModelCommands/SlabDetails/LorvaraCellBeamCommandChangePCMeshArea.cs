/*
 * Sets PCUMeshArea on the concrete slab from a string parameter and returns a SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCMeshArea : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraConcreteSlabBase.__PCUMeshArea;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    // The value is stored as a string, the same type the default provider supplies when
		    // reinforcement switches from bars to mesh.
		    model.GetConcreteSlab().PCUMeshArea = (string)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
