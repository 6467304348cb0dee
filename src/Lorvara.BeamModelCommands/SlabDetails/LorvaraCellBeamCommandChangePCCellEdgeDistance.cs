/*
 * Sets CellEdgeDistance on the hollow-core precast slab from a double parameter, with no follow-up
 * revisions, and returns a SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCCellEdgeDistance : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraHollowCorePUConcreteSlab.__CellEdgeDistance;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    // The cast to LorvaraHollowCorePUConcreteSlab on the next line throws
		    // InvalidCastException if the model holds a different precast slab type.
		    var pcuSlab = model.GetPcuSlab();
			((LorvaraHollowCorePUConcreteSlab)pcuSlab).CellEdgeDistance = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
