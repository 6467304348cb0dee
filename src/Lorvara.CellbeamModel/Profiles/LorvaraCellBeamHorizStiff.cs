/*
 * Describes horizontal stiffener plates for the top and bottom of an opening, each with a count of
 * the sides it is applied to. Plate sizes come from preset enum values, either through GetThk and
 * GetWidth or by parsing the preset's declared name. They can also come from strings in
 * width-x-thickness form, and a plate of zero size stands for no plate. Plates compare by value,
 * against other plates or against such strings.
 */
using System;
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamHorizStiff
    {
        public LorvaraCellBeamHorizStiff()
        {
            // Each face gets its own copy of the shared None plate, so later edits to Thk or Width
            // on one plate never reach None or the other face.
            BtmPlate = new LorvaraCellBeamHorizStiffPlate(LorvaraCellBeamHorizStiffPlate.None);
            TopPlate = new LorvaraCellBeamHorizStiffPlate(LorvaraCellBeamHorizStiffPlate.None);
        }

        /// <summary>
        /// A count of zero marks the face as unused even when its plate has a size, as
        /// HasHorizStiff on the elongated opening shows.
        /// </summary>
        public int TopAppliedSides { get; set; }
        public int BtmAppliedSides { get; set; }

        public LorvaraCellBeamHorizStiffPlate TopPlate { get; set; }
        public LorvaraCellBeamHorizStiffPlate BtmPlate { get; set; }

        /// <summary>
        /// Looks up the thickness of each listed preset. Where a suffix follows the underscore, the
        /// suffix sets the thickness: T10W150 gives 10 while T10W150_20 gives 20. Any other value,
        /// None included, throws NotSupportedException, so the None plate is built from explicit
        /// zeros instead.
        /// </summary>
        public static double GetThk(LorvaraCellBeamHorizStiffPlateDefault plate)
        {
            switch (plate)
            {
                case LorvaraCellBeamHorizStiffPlateDefault.T10W100: return 10;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W100_15: return 15;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W120: return 10;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W120_20: return 20;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W150: return 10;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W150_15: return 15;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W150_20: return 20;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W180: return 10;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W180_15: return 15;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W180_20: return 20;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W200: return 10;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W200_20: return 20;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W200_25: return 25;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W220: return 15;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W250: return 15;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W250_20: return 20;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W250_25: return 25;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W300: return 25;
                default: throw new NotSupportedException();
            }
        }

        /// <summary>
        /// Width is the number after W in every listed preset, and the underscore suffix leaves it
        /// unchanged: T10W150 and T10W150_20 both give 150. Unlisted values throw
        /// NotSupportedException, as in GetThk.
        /// </summary>
        public static double GetWidth(LorvaraCellBeamHorizStiffPlateDefault plate)
        {
            switch (plate)
            {
                case LorvaraCellBeamHorizStiffPlateDefault.T10W100: return 100;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W100_15: return 100;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W120: return 120;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W120_20: return 120;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W150: return 150;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W150_15: return 150;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W150_20: return 150;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W180: return 180;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W180_15: return 180;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W180_20: return 180;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W200: return 200;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W200_20: return 200;
                case LorvaraCellBeamHorizStiffPlateDefault.T10W200_25: return 200;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W220: return 220;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W250: return 250;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W250_20: return 250;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W250_25: return 250;
                case LorvaraCellBeamHorizStiffPlateDefault.T15W300: return 300;
                default: throw new NotSupportedException();
            }
        }
        
        public class LorvaraCellBeamHorizStiffPlate
        {
            /// <summary>
            /// Both dimensions are zero. The outer constructor copies this plate rather than
            /// sharing it.
            /// </summary>
            internal static LorvaraCellBeamHorizStiffPlate None = new LorvaraCellBeamHorizStiffPlate(0, 0);

            public double Thk;
            public double Width;
            
            /// <summary>
            /// Throws NotSupportedException for any value that GetThk or GetWidth does not list.
            /// </summary>
            public LorvaraCellBeamHorizStiffPlate(LorvaraCellBeamHorizStiffPlateDefault plate)
            {
                Thk = GetThk(plate);
                Width = GetWidth(plate);
            }

            public LorvaraCellBeamHorizStiffPlate(LorvaraCellBeamHorizStiffPlate plate)
            {
                Thk = plate.Thk;
                Width = plate.Width;
            }

            public LorvaraCellBeamHorizStiffPlate(double thk, double width)
            {
                Thk = thk;
                Width = width;
            }
            /// <summary>
            /// True when either dimension is zero, which is broader than the None test in ToString:
            /// a 150x0 plate is IsNone yet prints as 150x0.
            /// </summary>
            public bool IsNone { get {
                if (Width == 0 || Thk == 0)
                {
                    return true;
                }
                return false;
            } }



            /// <summary>
            /// Unlike the constructor taking the same enum, this conversion ignores GetThk and
            /// GetWidth. It strips the first character of the value's declared name and parses the
            /// rest with GetFromString, throwing NotSupportedException when that fails. None maps
            /// straight to a zero plate.
            /// </summary>
            public static implicit operator LorvaraCellBeamHorizStiffPlate(LorvaraCellBeamHorizStiffPlateDefault plate)
            {
                if (plate == LorvaraCellBeamHorizStiffPlateDefault.None)
                {
                    return new LorvaraCellBeamHorizStiffPlate(0, 0);
                }
                double thk, width;
                if (!GetFromString(plate.GetDeclaredName().Substring(1), out thk, out width))
                {
                    throw new NotSupportedException("String format is wrong for LorvaraCellBeamHorizStiffPlate");
                }
                return new LorvaraCellBeamHorizStiffPlate(thk, width);
            }

            public static implicit operator LorvaraCellBeamHorizStiffPlate(string str)
            {
                // The match is on the enum name's exact text, so any other string, a differently
                // cased one included, goes to the parser.
                if (str == LorvaraCellBeamHorizStiffPlateDefault.None.ToString())
                {
                    return new LorvaraCellBeamHorizStiffPlate(0, 0);
                }
                double thk, width;
                if (!GetFromString(str, out thk, out width))
                {
                    throw new NotSupportedException("String format is wrong for LorvaraCellBeamHorizStiffPlate");
                }
                return new LorvaraCellBeamHorizStiffPlate(thk, width);
            }

            public static bool operator ==(LorvaraCellBeamHorizStiffPlate plate, string str)
            {
                // The string goes through the implicit conversion, so a malformed string throws
                // NotSupportedException instead of comparing unequal. Both dimensions are then
                // compared exactly.
                LorvaraCellBeamHorizStiffPlate compare = str;
                return (compare.Thk == plate.Thk) && (compare.Width == plate.Width);
            }

            public static bool operator !=(LorvaraCellBeamHorizStiffPlate x, string y)
            {
                return !(x == y);
            }

            public override string ToString()
            {
                if (Width == 0 && Thk == 0)
                {
                    return LorvaraCellBeamHorizStiffPlateDefault.None.ToString();
                }
                // Width comes first, matching what GetFromString expects, so Width 150 and Thk 10
                // give 150x10, which parses back to the same plate.
                return Width + "x" + Thk;
            }

            /// <summary>
            /// Splits on x or X and reads width, then thickness, from the first two parts, ignoring
            /// any further parts: 150X10 gives width 150 and thickness 10. Parsing uses the current
            /// culture. When it returns false, width may still hold a value parsed before thickness
            /// failed.
            /// </summary>
            public static bool GetFromString(string str, out double thk, out double width)
            {
                thk = 0;
                width = 0;
                string[] strSplits = str.Split('x', 'X');
                if (strSplits.Length < 2)
                {
                    return false;
                }
                bool widthT = double.TryParse(strSplits[0], out width);
                bool thkT = double.TryParse(strSplits[1], out thk);
                if (!widthT || !thkT)
                {
                    return false;
                }
                return true;
            }

            public bool Equals(LorvaraCellBeamHorizStiffPlate obj)
            {
                if (obj is null)
                {
                    return false;
                }

                // Optimization for a common success case.
                if (ReferenceEquals(this, obj))
                {
                    return true;
                }

                return obj.Width == Width && obj.Thk == Thk;
            }

            public override bool Equals(object obj)
            {
                if (obj is null)
                {
                    return false;
                }

                // Optimization for a common success case.
                if (ReferenceEquals(this, obj))
                {
                    return true;
                }

                // If run-time types are not exactly the same, return false.
                if (obj.GetType() != typeof(LorvaraCellBeamHorizStiffPlate))
                {
                    return false;
                }

                // Return true if the fields match.
                return Equals((LorvaraCellBeamHorizStiffPlate)obj);
            }
            
            /// <summary>
            /// Built from the same two fields that Equals compares, so equal plates give equal hash
            /// codes.
            /// </summary>
            public override int GetHashCode()
            {
                return (Width.GetHashCode() * 397) ^ Thk.GetHashCode();
            }
        }
    }
}
