/*
 * Sets PCUBarCentres on the concrete slab directly from a double parameter and returns a SlabData
 * result.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCBarCentres : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraConcreteSlabBase.__PCUBarCentres;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
		    // Only this field changes; bar diameter and reinforcement type are left as they are.
		    model.GetConcreteSlab().PCUBarCentres = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
