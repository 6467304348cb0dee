/*
 * Sets the precast unit manufacturer. For a standard unit it reloads the slab from that
 * manufacturer's first listed hollow-core unit. In every case it revises the top flange restraint
 * and reports SlabData and RestraintsData.
 */
using Lorvara.BeamConfigurations;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CellbeamResources.ResourceManagers;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCUnitManufacturer : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraPUConcreteSlab.__Manufacturer;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
			var pUConcreteSlab = model.GetPcuSlab();
			pUConcreteSlab.Manufacturer = (string)parameter;
			if (pUConcreteSlab.Standard)
			{
				// Index 0 takes the first name in the list returned for the manufacturer; an empty
				// list throws.
				var resource = LorvaraCellBeamStandardHollowPCResourceManager.GetStandardHollowPCUnitByName(LorvaraCellBeamStandardHollowPCResourceManager.GetStandardHollowPCUnitNameList(pUConcreteSlab.Manufacturer)[0]);
				LorvaraCellBeamSlabDataFactory.ResetPCUnitFromResourceData(pUConcreteSlab, resource);
			}
			// Runs outside the Standard check, so custom units also get their restraint revised
			// once the new manufacturer is set.
			ReviseTopFlangeRestraint(model);
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData, new LorvaraCellBeamModelDataGroups[] { LorvaraCellBeamModelDataGroups.RestraintsData });
		}
	}
}
