/*
 * Sets CellBreadth on the precast unit slab, which must be a LorvaraHollowCorePUConcreteSlab, and
 * returns a SlabData result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCCellBreadth : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraHollowCorePUConcreteSlab.__CellBreadth;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    // The slab from GetPcuSlab is cast to the hollow-core type on the next line; any other
		    // slab type makes that cast throw InvalidCastException.
		    var pcuSlab = model.GetPcuSlab();
			((LorvaraHollowCorePUConcreteSlab)pcuSlab).CellBreadth = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
