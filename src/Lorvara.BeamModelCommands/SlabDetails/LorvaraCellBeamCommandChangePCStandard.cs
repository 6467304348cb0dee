/*
 * Toggles whether the precast unit slab is standard. It then fetches the template slab details for
 * the model's template, beam type, design code and annex type, and passes them to
 * ResetUnitDetails.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCStandard : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraPUConcreteSlab.__Standard;

		public override string Key
		{
			get
			{
				return KEY;
			}
		}

		public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
		{
			model.GetPcuSlab().Standard = (bool)parameter;

			// The template data is fetched on every call, whichever way the flag moved.
			var slabResourceData = Templates.GetTemplateSlabDetails(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType);
			// model.SlabDetails is cast to LorvaraPUConcreteSlab, so any other slab type throws
			// InvalidCastException.
			LorvaraCellBeamSlabDataFactory.ResetUnitDetails((LorvaraPUConcreteSlab)model.SlabDetails, model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType, slabResourceData);
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
		}
	}
}
