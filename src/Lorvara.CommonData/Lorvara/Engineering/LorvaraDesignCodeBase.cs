using System;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;
using Lorvara.CommonData.Output;
using Lorvara.Engineering.Eurocode;

namespace Lorvara.Engineering
{
    /// <summary>
    /// Design-code rules shared by BS 5950 and the Eurocodes: the code's steel density, design
    /// strength by grade and thickness, shear yielding resistance and the restraint spacing at
    /// which a compression flange counts as fully restrained.
    /// </summary>
    public abstract class LorvaraDesignCodeBase
    {
        /// <summary>
        /// BS 5950 for BS5950; any other code is a Eurocode with the given national annex.
        /// </summary>
        public static LorvaraDesignCodeBase GetCode(LorvaraDesignCodeType designCode, LorvaraECAnnexType annex)
        {
            return designCode == LorvaraDesignCodeType.BS5950 ? (LorvaraDesignCodeBase)LorvaraBS5950.Instance : LorvaraEC.Instance(annex);
        }

        /// <summary>
        /// Steel density in kg/m³ (7850 in BS 5950-1 and EN 1991-1-1 Table A.4); profile masses
        /// multiply it by areas in mm² and divide by 10^6 to give kg/m.
        /// </summary>
        public double SteelDensity
        {
            get { return LorvaraConstants.STEELDENSITY; }
        }

        /// <summary>
        /// Modulus of elasticity of steel in N/mm².
        /// </summary>
        public abstract double E { get; }

        /// <summary>
        /// Design strength (N/mm²) for a grade and element thickness (mm). fail is set when the
        /// grade or thickness has no tabulated value; the nominal strength or the last band's
        /// value is then returned.
        /// </summary>
        public double CalcPy(SteelGrade grade, double thk, ref bool fail)
        {
            double[] limits, values;
            if (!GetStrengthTable(grade, out limits, out values))
            {
                fail = true;
                return grade.Py;
            }
            for (int i = 0; i < limits.Length; i++)
            {
                if (thk <= limits[i])
                {
                    return values[i];
                }
            }
            fail = true;
            return values[values.Length - 1];
        }

        /// <summary>
        /// Upper thickness limits (mm) and the strength for each band, for the standard grades.
        /// </summary>
        protected abstract bool GetStrengthTable(SteelGrade grade, out double[] limits, out double[] values);

        /// <summary>
        /// Shear resistance of a web of the given thickness and depth (Av = t·d), in N.
        /// </summary>
        public double ShearYieldingResistance(double py, double thickness, double depth)
        {
            return ShearYieldingResistance(py, thickness * depth);
        }

        /// <summary>
        /// Shear resistance of a shear area Av (mm²) already computed, in N.
        /// </summary>
        public abstract double ShearYieldingResistance(double py, double Av);

        /// <summary>
        /// Slenderness below which a compression flange between restraints needs no reduction
        /// for lateral-torsional buckling.
        /// </summary>
        protected abstract double LimitingSlenderness(double py);

        /// <summary>
        /// Largest spacing (mm) of top-flange restraints at which the top flange of width bt is
        /// fully restrained: the limiting slenderness times the flange's radius of gyration about
        /// the web (bt/√12), rounded down to whole cell spacings, since restraints are taken at
        /// web posts. The other inputs are recorded in the output bag when one is given.
        /// </summary>
        public double GetFullyRestrainedSpacingLength(double bt, double floorSide1Spacing, double floorSide2Spacing,
            double cellSpacing, double cellWidth, double twt, double pcWeight, double pyt, double bearingWidth,
            LorvaraFullRestraintSpacingLimitOutputBag output)
        {
            double rts = bt / Math.Sqrt(12);
            double length = LimitingSlenderness(pyt) * rts;
            double limit = cellSpacing > 0 && length >= cellSpacing ? Math.Floor(length / cellSpacing) * cellSpacing : length;
            if (output != null)
            {
                output.BearingWidth = bearingWidth;
                output.cellSpacing = cellSpacing;
                output.pcWeight = pcWeight;
                output.twt = twt;
                output.pyt = pyt;
                output.floorSide1Spacing = floorSide1Spacing;
                output.floorSide2Spacing = floorSide2Spacing;
                output.length = length;
                output.slenderFac = rts > 0 ? Math.Pow(limit / rts, 2) : 0;
                output.fullyRestraintSpacingLimit = limit;
            }
            return limit;
        }
    }
}
