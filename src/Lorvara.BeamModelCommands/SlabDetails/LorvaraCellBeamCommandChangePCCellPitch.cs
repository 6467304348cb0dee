/*
 * Sets the hollow-core slab's cell pitch, then passes the new pitch to ResetBarCentres on the same
 * slab and returns a SlabData result.
 */
using Lorvara.BeamConfigurations;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangePCCellPitch : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraHollowCorePUConcreteSlab.__CellPitch;

        public override string Key
        {
            get
            {
                return KEY;
            }
        }

        public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
        {
            // A slab that is not hollow-core throws InvalidCastException here, before anything
            // changes.
            var pcuSlab = (LorvaraHollowCorePUConcreteSlab)model.GetPcuSlab();
            pcuSlab.CellPitch = (double)parameter;

            // CellPitch is read back after the write, so the reset receives the value just set.
            LorvaraCellBeamSlabDataFactory.ResetBarCentres(pcuSlab, pcuSlab.CellPitch);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
