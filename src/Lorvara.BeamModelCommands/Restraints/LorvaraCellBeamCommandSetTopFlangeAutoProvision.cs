/*
 * Stores the top-flange auto-provision flag from obj[0] of an object[] parameter. It then calls
 * ReviseTopFlangeRestraint so the restraint data is revised after the flag changes.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandSetTopFlangeAutoProvision : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetTopFlangeAutoProvision";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            object[] obj = (object[])parameter;
            model.CellBeam.Restraints.TopFlangeAutoProvision = (bool)obj[0];

            // Runs after the flag is written, whether the flag is true or false.
            ReviseTopFlangeRestraint(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
