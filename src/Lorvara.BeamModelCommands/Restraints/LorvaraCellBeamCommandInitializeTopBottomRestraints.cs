/*
 * Seeds discrete top restraints from the model's transverse beam data. There is one restraint per
 * transverse beam, placed at its position converted to a distance along the beam from the left
 * end. Plug beams get a matching set of bottom restraints at the same distances. With no
 * transverse beams the restraints are left as they are, but the restraint data group is still
 * reported.
 */
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Math;

namespace Lorvara.BeamModelCommands.ModelCommands.Restraints
{
    public class LorvaraCellBeamCommandInitializeTopBottomRestraints : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "InitializeTopBottomRestraints";

        public override string Key => KEY;

        /// <summary>
        /// The parameter is not used.
        /// </summary>
        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamSides[] side;
            int num;
            double[] x, y;
            model.GetTranseverBeamData(out num, out x, out y, out side);

            LorvaraBeamRestraints restraints = model.CellBeam.Restraints;

            // With num = 0 neither the types nor the counts are touched.
            if (num > 0)
            {
                restraints.TopType = LorvaraBeamRestraintType.Discrete;
                // The count is set before the loop writes indices 0 to num-1.
                restraints.SetTopRestraintsNumber(num);

                if(model.ModelBeamType==LorvaraCellBeamSingleBeamModelType.Plug)
                {
                    restraints.BottomType = LorvaraBeamRestraintType.Discrete;
                    restraints.SetBottomRestraintsNumber(num);
                }
                for (int i = 0; i < num; i++)
                {
                    // The y value of each transverse beam is the position passed for conversion.
                    restraints.SetDistance(restraints.Top, i, GetLHSDis(model, y[i]));
                    if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.Plug)
                    {
                        restraints.SetDistance(restraints.Bottom, i, GetLHSDis(model, y[i]));
                    }
                }
            }

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.RestraintsData);
        }

        /// <summary>
        /// Converts a position xp into a distance from the left end. It starts from xp itself and
        /// uses the curved-beam helper when the beam is curved. When the beam is tapered, it uses
        /// xp divided by the cosine of the mean flange angle. The tapered check runs second and
        /// uses xp, not the curved result, so a beam that is both curved and tapered gets the
        /// tapered value.
        /// </summary>
        private double GetLHSDis(LorvaraSingleBeamModel model, double xp)
        {
            double dis = xp;
            double meanFlangeAngle;
            if (model.IsCurved())
            {
                dis = LorvaraCellBeamMath.GetDistanceAlongBeamFromLHS(model.GetBeamDepth(), model.GetCurvedRadius(),
                                                                  model.GetSpan(), model.GetSupportOffset(), xp);
            }

            if (model.IsTapered())
            {
                // The flange angles are treated as degrees and converted to radians on the next
                // line. For example, with angles of 8 and 12 the mean is 10, and xp = 3000 gives
                // 3000 / cos(10°) ≈ 3046.3.
                meanFlangeAngle = (model.GetProfile().CalcTopFlangeAngle() + model.GetProfile().CalcBottomFlangeAngle()) / 2;

                dis = xp / System.Math.Cos(meanFlangeAngle * System.Math.PI / 180);
            }

            // Dividing by 1000, rounding to three decimals and multiplying back rounds to the
            // nearest whole unit. For example, 3046.3 becomes 3.0463, then 3.046, then 3046.
            return System.Math.Round(dis / 1000, 3) * 1000;
        }
    }
}
