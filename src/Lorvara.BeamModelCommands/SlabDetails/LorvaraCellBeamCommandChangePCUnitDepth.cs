/*
 * Changes the precast unit depth, then revises dependent data in a fixed order. A standard solid
 * unit is reloaded from the resource found by that depth; next, the composite design or the EN
 * plug type is revised according to beam type; the top flange restraint is revised last.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.ProductDataResources;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
	public class LorvaraCellBeamCommandChangePCUnitDepth : LorvaraCellBeamModelCommand
	{
		public static readonly string KEY = LorvaraPUConcreteSlab.__UnitDepth;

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
			pUConcreteSlab.UnitDepth = (double)parameter;
			if (pUConcreteSlab.Standard)
			{
				if (pUConcreteSlab.SlabType == LorvaraSlabType.SolidPU)
				{
					var standardSolidPU = LorvaraCellBeamStandardSolidPCResourceManager.FindByDepth(pUConcreteSlab.UnitDepth);
					LorvaraCellBeamSlabDataFactory.ResetPCUnitFromResourceData(pUConcreteSlab, standardSolidPU);
				}
				else
				{
					// Standard units of any other slab type throw NotSupportedException, but
					// UnitDepth has already been written by then.
					throw new System.NotSupportedException();
				}
			}
            if (model.IsCellOrPlate())
			{
				ReviseCompositeDesign(model);
			}
		    else if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.EN)
		    {
		        ReviseEnPlugType(model);
		    }
		    else
		    {
		        // Beams that are neither cell/plate nor EN throw here, after the slab has already
		        // been changed.
		        throw new System.NotSupportedException();
		    }
		    ReviseTopFlangeRestraint(model);
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData, new LorvaraCellBeamModelDataGroups[]{LorvaraCellBeamModelDataGroups.BeamGeneralData, LorvaraCellBeamModelDataGroups.RestraintsData});
		}
	}
}
