/*
 * Sets the precast unit bearing length, then calls ReviseTopFlangeRestraint and returns a result
 * naming SlabData plus RestraintsData.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangePCUnitBearingLength : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraConcreteSlabBase.__BearingLength;

        public override string Key
        {
            get
            {
                return KEY;
            }
        }

        public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
	    {
	        model.GetPcuSlab().BearingLength = (double) parameter;

		    // Called after the assignment so the restraint revision reads the new bearing length;
		    // this call is why RestraintsData is added to the result.
		    ReviseTopFlangeRestraint(model);
	        return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData, new []{LorvaraCellBeamModelDataGroups.RestraintsData});
	    }

	}
}
