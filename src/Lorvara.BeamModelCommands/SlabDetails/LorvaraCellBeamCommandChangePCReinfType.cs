/*
 * Changes the precast reinforcement type. When the type moves from Bars to Mesh, it also loads a
 * default mesh area chosen by the model's annex type.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCReinfType : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraConcreteSlabBase.__PCUReinfType;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
			
		    var slab = model.GetConcreteSlab();
		    // Captured before the write so that the transition, not only the new type, can be
		    // tested.
		    var oldReinfType = slab.PCUReinfType;
            slab.PCUReinfType = (LorvaraPCUReinfType)parameter;
		    // Only a change from Bars to Mesh triggers the reset; Mesh to Mesh, Mesh to Bars or
		    // any other pair keeps the current mesh area.
		    if (slab.PCUReinfType == LorvaraPCUReinfType.Mesh && oldReinfType == LorvaraPCUReinfType.Bars)
		    {
		        slab.PCUMeshArea = LorvaraDefaultModelDataProvider.GetDefaultPCUMeshArea(model.ECAnnexType);
            }
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
