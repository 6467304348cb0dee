/*
 * Recalculates the automatic spacing of one family of restraints (axial, top or bottom), chosen by
 * a string parameter, and writes the results back into the model's restraint data. The model's
 * AutoRestraintsSpacing gets the family's current count and default spacing. It returns a new
 * count, a new spacing, and arrays of positions and strengths. Each result is stored back on
 * LorvaraBeamRestraints. Application exceptions raised during the calculation are rewrapped as
 * command exceptions that carry this command's key.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandCalculateAutoRestraintsSpacing : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "CalculateAutoRestraintsSpacing";

        public override string Key => KEY;

        /// <summary>
        /// The parameter must be a string or null; any other type fails the cast with an
        /// InvalidCastException, which the catch below does not handle.
        /// </summary>
        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            try
            {
                CalculateAutoRestraintsSpacing(model, (string)parameter);
                return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
            }
            catch (LorvaraCellBeamAppException e)
            {
                // Only LorvaraCellBeamAppException is converted here; the NotSupportedException
                // thrown for an unknown family passes through unchanged.
                throw new LorvaraCellBeamCommandException(e.Message, "Error", Key);
            }
        }

        #region Private methods

        /// <summary>
        /// The three branches differ only in which count, default spacing and restraint list they
        /// read and write.
        /// </summary>
        private void CalculateAutoRestraintsSpacing(LorvaraSingleBeamModel model, string type) //Axial, Top, Bottom
        {
            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;
            int num;
            double spacing;
            double[] locations;
            double[] strength;


            if (type == "Axial")
            {
                double defSpacing = restraints.DefaultAxialSpacing;
                // The current count and default spacing are inputs; all four out values replace
                // the stored data.
                model.AutoRestraintsSpacing(restraints.GetAxialRestraintsNo(), defSpacing, out num, out spacing,
                                            out locations,
                                            out strength);

                // The count is written before the loops that write per-index distances and K
                // values.
                restraints.SetAxialRestraintsNumber(num);
                restraints.DefaultAxialSpacing = spacing;
                // Positions and strengths are written in separate loops, each bounded by its own
                // array's length.
                for (int i = 0; i < locations.Length; i++)
                {
                    restraints.SetDistance(restraints.Axial, i, locations[i]);
                }
                for (int j = 0; j < strength.Length; j++)
                {
                    restraints.SetK(restraints.Axial, j, strength[j]);
                }
            }
            else if (type == "Bottom")
            {
                double defSpacing = restraints.DefaultBottomSpacing;
                model.AutoRestraintsSpacing(restraints.GetBotRestraintsNo(), defSpacing, out num, out spacing,
                                            out locations,
                                            out strength);
                // This branch stores the spacing before the count, the reverse of the axial
                // branch; both are written before the per-index loops.
                restraints.DefaultBottomSpacing = spacing;
                restraints.SetBottomRestraintsNumber(num);

                for (int i = 0; i < locations.Length; i++)
                {
                    restraints.SetDistance(restraints.Bottom, i, locations[i]);
                }
                for (int j = 0; j < strength.Length; j++)
                {
                    restraints.SetK(restraints.Bottom, j, strength[j]);
                }
            }
            else if (type == "Top")
            {
                double defSpacing = restraints.DefaultTopSpacing;
                model.AutoRestraintsSpacing(restraints.GetTopRestraintsNo(), defSpacing, out num, out spacing, out locations,
                                            out strength);
                restraints.DefaultTopSpacing = spacing;
                restraints.SetTopRestraintsNumber(num);

                for (int i = 0; i < locations.Length; i++)
                {
                    restraints.SetDistance(restraints.Top, i, locations[i]);
                }

                for (int j = 0; j < strength.Length; j++)
                {
                    restraints.SetK(restraints.Top, j, strength[j]);
                }
            }
            else
            {
                // Reached for any other string, including null, with nothing changed.
                throw new System.NotSupportedException();
            }
        }



        #endregion
    }
}
