/*
 * Sets the precast unit weight from a boxed double and then revises the top-flange restraint. The
 * slab and restraint data groups are reported as changed.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangePCUnitWeight : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraPUConcreteSlab.__UnitWeight;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraPUConcreteSlab slab = model.GetPcuSlab();
            // Only the weight is changed; the unit name and the standard flag are left as they
            // are.
            slab.UnitWeight = (double)parameter;

            ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData,
                                                 LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
