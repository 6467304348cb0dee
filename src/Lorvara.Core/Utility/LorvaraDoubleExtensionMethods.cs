/*
 * Converts values between kN/metre units and N/millimetre units, with optional rounding. Also adds
 * extension methods that copy and test double arrays and format a double with zero, one or two
 * decimals.
 */
using System;

namespace Lorvara.Core.Utility
{
    public sealed class LorvaraUnitConverter
    {
        /// <summary>
        /// digits = −1 means no rounding. Any other value goes to Math.Round, which throws for
        /// digits outside 0 to 15.
        /// </summary>
        private static double Round(double value, bool round, int digits)
        {
            return round ? System.Math.Round(value, digits) : value;
        }
        public static double MToMM(double value, int digits = -1)
        {
            return Round(value * 1000.0, digits != -1, digits);
        }
        public static double MMToM(double value, int digits)
        {
            return Round(value / 1000.0, digits != -1, digits);
        }
        public static double kNToN(double value, int digits = -1)
        {
            return Round(value * 1000.0, digits != -1, digits);
        }
        public static double NTokN(double value, int digits)
        {
            return Round(value / 1000.0, digits != -1, digits);
        }
        /// <summary>
        /// 1 kN/m² is 1000 N spread over 10⁶ mm², so the factor is 1/1000.
        /// </summary>
        public static double kNOverM2ToNOverMM2(double value, int digits = -1)
        {
            return Round(value / 1000.0, digits != -1, digits);
        }
        public static double NOverMM2TokNOverM2(double value, int digits)
        {
            return Round(value * 1000.0, digits != -1, digits);
        }
        /// <summary>
        /// 1 kN/m equals 1 N/mm, so only the rounding applies.
        /// </summary>
        public static double kNOverMToNOverMM(double value, int digits = -1)
        {
            return Round(value, digits != -1, digits);
        }
        public static double NOverMMTokNOverM(double value, int digits)
        {
            return Round(value, digits != -1, digits);
        }
        /// <summary>
        /// kN·m to N·mm multiplies 1000 N by 1000 mm, a factor of 10⁶.
        /// </summary>
        public static double kNMToNMM(double value, int digits = -1)
        {
            return Round(value * 1000000.0, digits != -1, digits);
        }
        public static double NMMTokNM(double value, int digits)
        {
            return Round(value / 1000000.0, digits != -1, digits);
        }
        /// <summary>
        /// Mass per metre times 9.81 gives N/m, and dividing by 1000 gives N/mm: 100 kg/m becomes
        /// 0.981 N/mm.
        /// </summary>
        public static double kgOverMToNOverMM(double value, int digits)
        {
            return Round(9.81 * value / 1000.0, digits != -1, digits);
        }
        public static double NOverMMTokgOverM(double value, int digits)
        {
            return Round(1000.0 * value / 9.81, digits != -1, digits);
        }
        /// <summary>
        /// Steel at 7850 kg/m³ becomes about 7.70e−5 N/mm³.
        /// </summary>
        public static double kgOverM3ToNOverMM3(double value, int digits = -1)
        {
            return Round(9.81 * value / 1e+9, digits != -1, digits);
        }
    }

    public static class LorvaraDoubleExtensions
    {
        public static double[] DeepCopy(this double[] source)
        {
            if (source == null)
                return null;
            // Clone copies every element, and doubles are values, so the copy is independent of
            // the source.
            return (double[])(source.Clone());
        }
        /// <summary>
        /// double.Epsilon is the smallest positive double, so in practice this is true only when
        /// every entry is zero. An empty array gives true and null throws.
        /// </summary>
        public static bool IsZeroOrEpsilon(this double[] source)
        {
            for (int i = 0; i < source.Length; i++)
            {
                if (System.Math.Abs(source[i]) > double.Epsilon)
                {
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// Uses the current culture and always at least one integer digit: 0.456.Fr2() gives "0.46"
        /// and 12.345.Fr1() gives "12.3".
        /// </summary>
        public static string Fr0(this double val)
        {
            return String.Format("{0:#0}", val);
        }
        public static string Fr1(this double val)
        {
            return String.Format("{0:#0.0}", val);
        }
        public static string Fr2(this double val)
        {
            return String.Format("{0:#0.00}", val);
        }      

    }
}
