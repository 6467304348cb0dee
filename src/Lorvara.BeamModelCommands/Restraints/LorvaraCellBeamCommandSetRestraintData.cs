/*
 * Replaces one named restraint set from a packed parameter array: every location is checked
 * against the profile length, the named set is resized to the given count, and a distance and
 * stiffness are written for each index. ReviseTopFlangeRestraint then runs, and the restraint data
 * group is reported as changed.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    /// <summary>
    /// Replaces one restraint set's count, positions and stiffness; each location must lie within 0
    /// to the profile length inclusive.
    /// </summary>
    public class LorvaraCellBeamCommandSetRestraintData : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "SetRestraintData";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // With a length of 6000, locations of 0 and 6000 pass, while -1 or 6000.5 throw.
            double length = model.GetProfile().Length;

            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;
            // The parameter must be an object array holding a boxed int count, a location array, a
            // stiffness array and the set name "Top", "Axial" or "Bottom", in that order; other
            // types make these casts throw.
            object[] obj = (object[]) parameter;
            int num = (int) obj[0];
            double[] locations = (double[]) obj[1];
            double[] valueK = (double[]) obj[2];
            string which = (string) obj[3];

            // The location and stiffness arrays need at least num entries. Every location is
            // checked before anything is changed, so a rejected edit leaves the restraints alone.
            for (int i = 0; i < num; i++)
            {
                if (locations[i] < 0.0 || locations[i] > length)
                {
                    throw new LorvaraCellBeamCommandException("Invalid value for restraint location", "Invalid Input",
                                                          Key);
                }
            }

            // The name must match exactly, case included. An unknown name throws before any count
            // is set, so the restraints stay unchanged.
            if (which == "Top")
            {
                restraints.SetTopRestraintsNumber(num);
            }
            else if (which == "Axial")
            {
                restraints.SetAxialRestraintsNumber(num);
            }
            else if (which == "Bottom")
            {
                restraints.SetBottomRestraintsNumber(num);
            }
            else
            {
                throw new System.NotSupportedException();
            }

            // With a count of zero the set is emptied and neither array is read.
            for (int i = 0; i < num; i++)
            {
                if (which == "Top")
                {
                    restraints.SetDistance(restraints.Top, i, locations[i]);
                    restraints.SetK(restraints.Top, i, valueK[i]);
                }
                else if (which == "Axial")
                {
                    restraints.SetDistance(restraints.Axial, i, locations[i]);
                    restraints.SetK(restraints.Axial, i, valueK[i]);
                }
                else if (which == "Bottom")
                {
                    restraints.SetDistance(restraints.Bottom, i, locations[i]);
                    restraints.SetK(restraints.Bottom, i, valueK[i]);
                }
                else
                {
                    throw new System.NotSupportedException();
                }
            }

            // This runs after every write so that it sees the final restraint sets.
            ReviseTopFlangeRestraint(model);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
