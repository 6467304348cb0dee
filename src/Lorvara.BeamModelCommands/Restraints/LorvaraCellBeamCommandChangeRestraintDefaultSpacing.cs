/*
 * Sets the default spacing of the top, axial or bottom restraints from an object[] of { value,
 * family name }. The value is checked against the profile length before the family name is looked
 * at. An out-of-range value therefore raises a command exception even when the family name is also
 * invalid.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandChangeRestraintDefaultSpacing : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "RestraintDefaultSpacing";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            double length = model.GetProfile().Length;
            object[] obj = (object[])parameter;
            // obj[0] must hold a boxed double; a boxed int fails to unbox here.
            double value = (double)obj[0];
            string which = (string)obj[1];

            // The accepted range is 0 up to, but not including, the profile length. For example,
            // with a length of 6000, 0 and 5999.9 pass, while 6000 and -1 are rejected.
            if (value < 0.0 || value >= length)
            {
                throw new LorvaraCellBeamCommandException("Invalid value for Default spacing.", "Invalid Input", Key);
            }

            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;
            if (which == "Top")
            {
                restraints.DefaultTopSpacing = value;
            }
            else if (which == "Axial")
            {
                restraints.DefaultAxialSpacing = value;
            }
            else if (which == "Bottom")
            {
                restraints.DefaultBottomSpacing = value;
            }
            else
            {
                // An unrecognised family leaves every default spacing unchanged.
                throw new System.NotSupportedException();
            }

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
