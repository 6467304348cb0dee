using System;

namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Represents a common grade of Steel.
    /// </summary>
    public struct SteelGrade
    {
        /// <summary>
        /// The name of the steel grade.
        /// </summary>
        public string GradeName;
        /// <summary>
        /// The yield strength of the steel.
        /// </summary>
        public double Py;

        /// <summary>
        /// Initialises a new instance of the <see cref="SteelGrade"/> struct.
        /// </summary>
        /// <param name="gradeName"></param>
        /// <param name="py"></param>
        public SteelGrade(string gradeName, double py)
        {
            GradeName = gradeName;
            Py = py;
        }

        /// <summary>
        /// S275 steel grade.
        /// </summary>
        public static readonly SteelGrade S275 = new SteelGrade("S275", 275);
        /// <summary>
        /// S355 steel grade.
        /// </summary>
        public static readonly SteelGrade S355 = new SteelGrade("S355", 355);
        /// <summary>
        /// S460 steel grade.
        /// </summary>
        public static readonly SteelGrade S460 = new SteelGrade("S460", 460);

        /// <summary>
        /// Checks that two steel grades are equivalent.
        /// </summary>
        /// <param name="grade1"></param>
        /// <param name="grade2"></param>
        /// <returns></returns>
        public static bool operator ==(SteelGrade grade1, SteelGrade grade2)
        {
            // Both name and strength must match, and the name comparison is case-sensitive.
            if (grade1.GradeName == grade2.GradeName && grade1.Py == grade2.Py) return true;
            return false;
        }

        /// <summary>
        /// Checks that two steel grades are not equivalent.
        /// </summary>
        /// <param name="grade1"></param>
        /// <param name="grade2"></param>
        /// <returns></returns>
        public static bool operator !=(SteelGrade grade1, SteelGrade grade2)
        {
            return !(grade1 == grade2);
        }

        /// <summary>
        /// Displays the value of the grade.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            return GradeName;
        }

        /// <summary>
        /// Attempts to get a steel grade from a string.
        /// </summary>
        /// <param name="str"></param>
        /// <param name="grade"></param>
        /// <returns></returns>
        public static bool TryParse(string str, out SteelGrade grade)
        {
            // Matching ignores case, so "s275" returns S275. A null string throws here before any
            // match is tried.
            if (str.ToUpper() == S275.ToString().ToUpper())
            {
                grade = S275;
                return true;
            }

            if (str.ToUpper() == S355.ToString().ToUpper())
            {
                grade = S355;
                return true;
            }

            if (str.ToUpper() == S460.ToString().ToUpper())
            {
                grade = S460;
                return true;
            }

            double py;
            // Only reached when no standard name matches. Parsing follows the current culture's
            // number format.
            if (double.TryParse(str, out py))
            {
                // A bare number becomes an ad hoc grade named by the number's own formatting, so
                // "355" gives name "355" and Py 355. That is not equal to S355, because the names
                // differ.
                grade = new SteelGrade(py.ToString(), py);
                return true;
            }
            
            // The default struct has a null GradeName and a Py of 0.
            grade = new SteelGrade();
            return false;
        }

        /// <summary>
        /// Tries to parse a steel grade.
        /// </summary>
        /// <param name="str"></param>
        /// <returns></returns>
        public static SteelGrade Parse(string str)
        {
            if (str.ToUpper() == S275.ToString().ToUpper())
            {
                return S275;
            }

            if (str.ToUpper() == S355.ToString().ToUpper())
            {
                return S355;
            }

            if (str.ToUpper() == S460.ToString().ToUpper())
            {
                return S460;
            }

            // Unlike TryParse, numeric strings are not accepted here. Anything other than the
            // three standard names throws.
            throw new NotSupportedException();
        }

        /// <summary>
        /// See if another object is the same as this one.
        /// </summary>
        /// <param name="other"></param>
        /// <returns></returns>
        public bool Equals(SteelGrade other)
        {
            // double.Equals treats NaN as equal to NaN, while the == operator does not.
            return Equals(other.GradeName, GradeName) && other.Py.Equals(Py);
        }

        /// <summary>
        /// See if another object is the same as this one.
        /// As it's a struct, it needs this override.
        /// </summary>
        /// <param name="obj"></param>
        /// <returns></returns>
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj)) return false;
            if (obj.GetType() != typeof(SteelGrade)) return false;
            return Equals((SteelGrade)obj);
        }

        /// <summary>
        /// Gets the hashcode value of this struct.
        /// </summary>
        /// <returns></returns>
        public override int GetHashCode()
        {
            unchecked
            {
                // A null name hashes as 0. Overflow from the 397 multiplier wraps under unchecked
                // rather than throwing.
                return ((GradeName != null ? GradeName.GetHashCode() : 0) * 397) ^ Py.GetHashCode();
            }
        }
    }
}
