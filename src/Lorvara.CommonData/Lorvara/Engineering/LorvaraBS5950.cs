using System;
using System.Linq;
using Lorvara.Core.Enums;
using Lorvara.Engineering.Eurocode;

namespace Lorvara.Engineering
{
    /// <summary>
    /// BS 5950-1:2000 steel rules, with the imposed-load reduction of BS 6399-1.
    /// </summary>
    public class LorvaraBS5950 : LorvaraDesignCodeBase
    {
        private static readonly LorvaraBS5950 m_Instance = new LorvaraBS5950();

        public static LorvaraBS5950 Instance
        {
            get { return m_Instance; }
        }

        public override double E
        {
            get { return 205000; }
        }

        /// <summary>
        /// BS 5950-1 Table 9: py by thickness bands up to 16, 40, 63, 80, 100 and 150 mm.
        /// </summary>
        protected override bool GetStrengthTable(SteelGrade grade, out double[] limits, out double[] values)
        {
            limits = new double[] { 16, 40, 63, 80, 100, 150 };
            switch ((grade.GradeName ?? "").ToUpper())
            {
                case "S275":
                    values = new double[] { 275, 265, 255, 245, 235, 225 };
                    return true;
                case "S355":
                    values = new double[] { 355, 345, 335, 325, 315, 295 };
                    return true;
                case "S460":
                    limits = new double[] { 16, 40, 63, 80, 100 };
                    values = new double[] { 460, 440, 430, 410, 400 };
                    return true;
            }
            values = null;
            return false;
        }

        /// <summary>
        /// BS 5950-1 4.2.3: Pv = 0.6 py Av.
        /// </summary>
        public override double ShearYieldingResistance(double py, double Av)
        {
            return 0.6 * py * Av;
        }

        /// <summary>
        /// BS 5950-1 B.2.2: λL0 = 0.4 (π²E/py)^0.5.
        /// </summary>
        protected override double LimitingSlenderness(double py)
        {
            return 0.4 * Math.PI * Math.Sqrt(E / py);
        }

        /// <summary>
        /// BS 6399-1: the imposed floor load on a member supporting an area (m²) is reduced by 5 %
        /// for each 50 m² supported, up to 25 %.
        /// </summary>
        public double CalcImposedReductionFactor(double area)
        {
            return Math.Max(0.75, 1.0 - area / 1000);
        }

        /// <summary>
        /// Cylinder strength (N/mm²) for a cube strength, from the strength classes of EN 1992-1-1
        /// Table 3.1 and EN 206, interpolated between classes and in proportion beyond them.
        /// </summary>
        public double GetCylinderStrength(double cube)
        {
            var classes = LorvaraEC.GetNormalConcreteClasses().ToArray();
            for (int i = 0; i < classes.Length; i++)
            {
                double c1 = LorvaraEC.GetCubeStrength(classes[i]);
                double f1 = LorvaraEC.GetCylinderStrength(classes[i]);
                if (cube <= c1 || i == classes.Length - 1)
                {
                    if (i == 0 || cube > c1)
                    {
                        return cube * f1 / c1;
                    }
                    double c0 = LorvaraEC.GetCubeStrength(classes[i - 1]);
                    double f0 = LorvaraEC.GetCylinderStrength(classes[i - 1]);
                    return f0 + (f1 - f0) * (cube - c0) / (c1 - c0);
                }
            }
            return cube;
        }
    }
}
