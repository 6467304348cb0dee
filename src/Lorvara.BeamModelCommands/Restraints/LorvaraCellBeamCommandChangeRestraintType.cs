/*
 * Sets the restraint type of the top, axial or bottom restraints from an object[] of {
 * LorvaraBeamRestraintType, family name }. Switching a family to Restrained also sets its discrete
 * restraint count to zero. Any other type keeps the existing count and positions as they were.
 */
using Lorvara.Core.Enums;
using System;
using Lorvara.Core.Exceptions;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandChangeRestraintType : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "RestraintType";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            object[] obj = (object[])parameter;
            // obj[0] must be a boxed LorvaraBeamRestraintType or a boxed value of its underlying
            // type; anything else throws on unboxing.
            LorvaraBeamRestraintType value = (LorvaraBeamRestraintType)obj[0];
            string which = (string)obj[1];

            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;

            if (which == "Top")
            {
                // The type is assigned before the count is reset, so the count change happens with
                // the new type already in place.
                restraints.TopType = value;
                if (value == LorvaraBeamRestraintType.Restrained)
                {
                    // Only Restrained clears the count; changing back to another type does not
                    // restore the earlier count.
                    restraints.SetTopRestraintsNumber(0);
                }
            }
            else if (which == "Axial")
            {
                restraints.AxialType = value;
                if (value == LorvaraBeamRestraintType.Restrained)
                {
                    restraints.SetAxialRestraintsNumber(0);
                }
            }
            else if (which == "Bottom")
            {
                restraints.BottomType = value;
                if (value == LorvaraBeamRestraintType.Restrained)
                {
                    restraints.SetBottomRestraintsNumber(0);
                }
            }
            else
            {
                // An unrecognised family throws before any type is changed.
                throw new System.NotSupportedException();
            }
            
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
