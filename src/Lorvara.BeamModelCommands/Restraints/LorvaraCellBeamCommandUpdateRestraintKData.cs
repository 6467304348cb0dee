/*
 * Overwrites the K values of the top, axial or bottom restraints, index by index, from an object[]
 * of { double[] values, family name }.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using System;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandUpdateRestraintKData : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "UpdateRestraintKData";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;
            object[] obj = (object[])parameter;
            // The array length sets how many indices are written: index i receives valuesK[i], and
            // this code writes no other index.
            double[] valuesK = (double[])obj[0];
            string which = (string)obj[1];

            // An unrecognised family is rejected before the array is read, so a null array only
            // fails for a valid family name.
            if (which == "Top")
            {
                for (int i = 0; i < valuesK.Length; i++)
                {
                    // The three branches are identical except for the restraint list passed to
                    // SetK.
                    restraints.SetK(restraints.Top, i, valuesK[i]);
                }
            }
            else if (which == "Axial")
            {
                for (int i = 0; i < valuesK.Length; i++)
                {
                    restraints.SetK(restraints.Axial, i, valuesK[i]);
                }
            }
            else if (which == "Bottom")
            {
                for (int i = 0; i < valuesK.Length; i++)
                {
                    restraints.SetK(restraints.Bottom, i, valuesK[i]);
                }
            }
            else
            {
                // Nothing is written when the family name is unrecognised.
                throw new System.NotSupportedException();
            }

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
