/*
 * Overwrites the positions of the top, axial or bottom restraints, index by index, from an
 * object[] of { double[] locations, family name }. The restraint count is not changed here.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using System;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandUpdateRestraintLocationData : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "UpdateRestraintLocationData";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;
            object[] obj = (object[])parameter;
            // The array length sets how many positions are written, starting at index 0. For
            // example, a two-element array updates indices 0 and 1 only.
            double[] locations = (double[])obj[0];
            string which = (string)obj[1];

            // Family names are compared with ==, so the match is exact and case-sensitive.
            if (which == "Top")
            {
                for (int i = 0; i < locations.Length; i++)
                {
                    restraints.SetDistance(restraints.Top, i, locations[i]);

                }
            }
            else if (which == "Axial")
            {
                for (int i = 0; i < locations.Length; i++)
                {
                    restraints.SetDistance(restraints.Axial, i, locations[i]);
                }
            }
            else if (which == "Bottom")
            {
                for (int i = 0; i < locations.Length; i++)
                {
                    restraints.SetDistance(restraints.Bottom, i, locations[i]);
                }
            }
            else
            {
                // An unrecognised family throws before any distance is written.
                throw new NotSupportedException();
            }
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
