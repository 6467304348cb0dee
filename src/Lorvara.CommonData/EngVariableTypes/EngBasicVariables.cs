/*
 * Defines three immutable value types for engineering quantities: force, length and moment. Each
 * wraps one double in a fixed base unit: newtons, millimetres or newton-millimetres. Outside code
 * builds values through static unit factories or default, reads them back through unit properties
 * that undo the factory scaling, and combines them through operators that return new instances.
 * Equality, ordering and hashing all use the stored base-unit double, so values created from
 * different units match when their base amounts match. No conversion between the three types is
 * defined here.
 */
using System;
using System.ComponentModel;

namespace Lorvara.CommonData.EngVariableTypes {
    /// <summary>
    /// Holds one double in newtons. The factories and operators always build a new value, and
    /// nothing here changes the field afterwards. default(LorvaraForce) is zero newtons.
    /// </summary>
    [ImmutableObject(true)]
    public struct LorvaraForce : IEquatable<LorvaraForce>, IComparable<LorvaraForce> {
        /// <summary>
        /// This is the only state. It is private, so outside code can set it only through the
        /// factories, the operators or default(LorvaraForce). Any double is accepted, including
        /// negative, infinite and NaN values.
        /// </summary>
        double _ValueInN;

        public static LorvaraForce FromN(double value) {
            return new LorvaraForce {
                _ValueInN = value,
            };
        }

        /// <summary>
        /// Scales by 1000 into the stored newton value, so FromkN(2.5) stores 2500 N. A very large
        /// input overflows to infinity rather than throwing.
        /// </summary>
        public static LorvaraForce FromkN(double value) {
            return new LorvaraForce {
                _ValueInN = value * 1000,
            };
        }

        #region IComparable
        /// <summary>
        /// Orders by the stored newtons through double.CompareTo, which ranks NaN below every other
        /// value and treats it as equal to itself. Equals below uses == instead, which treats NaN
        /// as unequal to itself.
        /// </summary>
        public int CompareTo(LorvaraForce other) {
            return _ValueInN.CompareTo(other._ValueInN);
        }
        #endregion

        #region Equals
        public override bool Equals(object other) {
            // Null or any other type gives false; a boxed LorvaraForce is unboxed and compared by
            // value.
            if (!(other is LorvaraForce))
                return false;

            return Equals((LorvaraForce) other);
        }
        #endregion

        #region IEqualityOperator
        /// <summary>
        /// Compares exactly, with no tolerance. Two forces reached through different unit
        /// conversions may differ in the last bit and then count as unequal. Positive and negative
        /// zero compare equal.
        /// </summary>
        public bool Equals(LorvaraForce other) {
            return _ValueInN == other._ValueInN;
        }
        #endregion

        #region Hashing
        /// <summary>
        /// Hashes the same stored double that Equals compares.
        /// </summary>
        public override int GetHashCode() {
            return _ValueInN.GetHashCode();
        }
        #endregion

        #region Convert
        public double N {
            get {
                return _ValueInN;
            }
        }

        /// <summary>
        /// Divides the stored newtons by 1000, so a value built with FromkN(2.5) reads back 2.5
        /// here and 2500 from N.
        /// </summary>
        public double kN {
            get {
                return _ValueInN / 1000.0;
            }
        }
        #endregion

        #region Variable Manipulation
        /// <summary>
        /// Both equality operators go through Equals(LorvaraForce), so they share its exact
        /// comparison.
        /// </summary>
        public static bool operator == (LorvaraForce x, LorvaraForce y) {
            return x.Equals(y);
        }

        public static bool operator != (LorvaraForce x, LorvaraForce y) {
            return !x.Equals(y);
        }

        public static LorvaraForce operator + (LorvaraForce x, LorvaraForce y) {
            return new LorvaraForce {
                _ValueInN = (x._ValueInN + y._ValueInN),
            };
        }

        public static LorvaraForce operator - (LorvaraForce x, LorvaraForce y) {
            return new LorvaraForce {
                _ValueInN = (x._ValueInN - y._ValueInN),
            };
        }

        /// <summary>
        /// Scales by a plain number, not by another force. Only force times scalar is declared, so
        /// writing the scalar first, as in 2.0 * force, does not compile.
        /// </summary>
        public static LorvaraForce operator * (LorvaraForce x, double y) {
            return new LorvaraForce {
                _ValueInN = (x._ValueInN * y),
            };
        }

        /// <summary>
        /// Division by zero follows double rules and yields an infinite or NaN force instead of an
        /// exception.
        /// </summary>
        public static LorvaraForce operator / (LorvaraForce x, double y) {
            return new LorvaraForce {
                _ValueInN = (x._ValueInN / y),
            };
        }
        #endregion
    }

    /// <summary>
    /// Same pattern as LorvaraForce, stored in millimetres; default(LorvaraLength) is zero
    /// length.
    /// </summary>
    [ImmutableObject(true)]
    public struct LorvaraLength : IEquatable<LorvaraLength>, IComparable<LorvaraLength> {
        double _ValueInMM;

        public static LorvaraLength FromMillimeter(double value) {
            return new LorvaraLength {
                _ValueInMM = value,
            };
        }

        /// <summary>
        /// FromMeter(0.75) stores 750 mm, and Meter divides by 1000 to give 0.75 back.
        /// </summary>
        public static LorvaraLength FromMeter(double value) {
            return new LorvaraLength {
                _ValueInMM = value * 1000,
            };
        }

        #region IComparable
        public int CompareTo(LorvaraLength other) {
            return _ValueInMM.CompareTo(other._ValueInMM);
        }
        #endregion

        #region Equals
        public override bool Equals(object other) {
            if (!(other is LorvaraLength))
                return false;

            return Equals((LorvaraLength) other);
        }
        #endregion

        #region IEqualityOperator
        public bool Equals(LorvaraLength other) {
            return _ValueInMM == other._ValueInMM;
        }
        #endregion

        #region Hashing
        public override int GetHashCode() {
            return _ValueInMM.GetHashCode();
        }
        #endregion

        #region Convert
        public double Millimeter {
            get {
                return _ValueInMM;
            }
        }

        /// <summary>
        /// The integer literal 1000 is promoted to double, so this is floating-point division, not
        /// integer division.
        /// </summary>
        public double Meter {
            get {
                return _ValueInMM / 1000;
            }
        }
        #endregion

        #region Variable Manipulation
        public static bool operator == (LorvaraLength x, LorvaraLength y) {
            return x.Equals(y);
        }

        public static bool operator != (LorvaraLength x, LorvaraLength y) {
            return !x.Equals(y);
        }

        /// <summary>
        /// Both operands are already in millimetres, so lengths built from metres and from
        /// millimetres add directly with no conversion step.
        /// </summary>
        public static LorvaraLength operator + (LorvaraLength x, LorvaraLength y) {
            return new LorvaraLength {
                _ValueInMM = (x._ValueInMM + y._ValueInMM),
            };
        }

        public static LorvaraLength operator - (LorvaraLength x, LorvaraLength y) {
            return new LorvaraLength {
                _ValueInMM = (x._ValueInMM - y._ValueInMM),
            };
        }

        public static LorvaraLength operator * (LorvaraLength x, double y) {
            return new LorvaraLength {
                _ValueInMM = (x._ValueInMM * y),
            };
        }

        public static LorvaraLength operator / (LorvaraLength x, double y) {
            return new LorvaraLength {
                _ValueInMM = (x._ValueInMM / y),
            };
        }
        #endregion
    }

    /// <summary>
    /// Same pattern as LorvaraForce, stored in newton-millimetres; default(LorvaraMoment) is zero
    /// moment.
    /// </summary>
    [ImmutableObject(true)]
    public struct LorvaraMoment : IEquatable<LorvaraMoment>, IComparable<LorvaraMoment> {
        /// <summary>
        /// Stored in newton-millimetres, so 1 kN·m and 1 000 000 N·mm are the same stored value.
        /// </summary>
        double _ValueInNMM;

        public static LorvaraMoment FromNMM(double value) {
            return new LorvaraMoment {
                _ValueInNMM = value,
            };
        }

        /// <summary>
        /// One kN·m is 1000 N times 1000 mm, hence the factor 1e6. FromkNM(1.2) stores 1 200 000
        /// N·mm.
        /// </summary>
        public static LorvaraMoment FromkNM(double value) {
            return new LorvaraMoment {
                _ValueInNMM = value * 1e6,
            };
        }

        #region IComparable
        public int CompareTo(LorvaraMoment other) {
            return _ValueInNMM.CompareTo(other._ValueInNMM);
        }
        #endregion

        #region Equals
        public override bool Equals(object other) {
            if (!(other is LorvaraMoment))
                return false;

            return Equals((LorvaraMoment) other);
        }
        #endregion

        #region IEqualityOperator
        /// <summary>
        /// Uses the same exact double comparison as the other two types. A moment from FromkNM
        /// equals one from FromNMM only when the scaled doubles compare equal under ==.
        /// </summary>
        public bool Equals(LorvaraMoment other) {
            return _ValueInNMM == other._ValueInNMM;
        }
        #endregion

        #region Hashing
        public override int GetHashCode() {
            return _ValueInNMM.GetHashCode();
        }
        #endregion

        #region Convert
        public double NMM {
            get {
                return _ValueInNMM;
            }
        }

        /// <summary>
        /// Reverses the 1e6 factor of FromkNM, so 1 200 000 N·mm reads back as 1.2 kN·m.
        /// </summary>
        public double kNM {
            get {
                return _ValueInNMM / 1e6;
            }
        }
        #endregion

        #region Variable Manipulation
        public static bool operator == (LorvaraMoment x, LorvaraMoment y) {
            return x.Equals(y);
        }

        public static bool operator != (LorvaraMoment x, LorvaraMoment y) {
            return !x.Equals(y);
        }

        public static LorvaraMoment operator + (LorvaraMoment x, LorvaraMoment y) {
            return new LorvaraMoment {
                _ValueInNMM = (x._ValueInNMM + y._ValueInNMM),
            };
        }

        public static LorvaraMoment operator - (LorvaraMoment x, LorvaraMoment y) {
            return new LorvaraMoment {
                _ValueInNMM = (x._ValueInNMM - y._ValueInNMM),
            };
        }

        public static LorvaraMoment operator * (LorvaraMoment x, double y) {
            return new LorvaraMoment {
                _ValueInNMM = (x._ValueInNMM * y),
            };
        }

        /// <summary>
        /// As with force and length, a zero divisor gives infinity or NaN. Subtraction above can
        /// give negative moments, which nothing here rejects.
        /// </summary>
        public static LorvaraMoment operator / (LorvaraMoment x, double y) {
            return new LorvaraMoment {
                _ValueInNMM = (x._ValueInNMM / y),
            };
        }
        #endregion
    }
}
