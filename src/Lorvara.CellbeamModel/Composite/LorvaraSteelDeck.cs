/*
 * Keeps the profile values of a steel deck in private fields behind properties and tells listeners
 * about each real change through the inherited OnChanged. Every setter follows one order: compare
 * with the stored value, build change args that name the property by one of the static string keys
 * at the end of the class, assign the field, then call OnChanged. Geometry and material properties
 * use the plain change args, while Country, PublicId and CountryId use the cell-beam variant.
 * CalculateDeckWeight is the one computation here, reading Weight and SheetThickness to scale the
 * weight to another thickness.
 */
using Lorvara.Core.Base;
using System.Linq.Expressions;
using Lorvara.Core.Utility;
using Lorvara.Core;
using Lorvara.Core.Enums;

namespace Lorvara.CellbeamModel.ModelData.Composite
{
    /// <summary>
    /// Steel deck profile used in composite floor design. Every setter raises a change notification
    /// only when the value actually differs, and reports both the old and the new value.
    /// </summary>
    public class LorvaraSteelDeck : LorvaraObjectBase
    {
        /// <summary>
        /// These fields start at the language defaults, false or 0, so a first assignment of 0 or
        /// false matches the stored value and raises no event.
        /// </summary>
        private bool m_Continuous;
        private bool m_IncludeAsReinf;
        private double m_CrestWidth;
        private double m_OverallDepthExcludingCrestStiffener;
        private double m_OverallDepthIncludingCrestStiffener;
        private double m_SheetThickness;
        private double m_TroughSpacing;
        private double m_TroughStiffenerCentersDistance;
        /// <summary>
        /// The one integer among the geometry fields, so its setter compares whole numbers and has
        /// none of the rounding questions of the doubles.
        /// </summary>
        private int m_TroughStiffenerNumber;
        private double m_TroughStiffenerWidth;
        private double m_TroughWidth;
        private double m_Weight;
        private double m_YieldingStrength;

        /// <summary>
        /// SheetThickness is also the reference thickness in CalculateDeckWeight, so changing it
        /// changes every weight that method returns.
        /// </summary>
        public double SheetThickness
        {
            get { return m_SheetThickness; }
            set
            {
                // Exact equality guard, so assigning the current value again raises no event.
                // Doubles are compared bit for bit, with no tolerance.
                if (m_SheetThickness != value)
                {
                    // The event args must be built before the field is assigned, because they
                    // capture the old value that is about to be overwritten.
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __SheetThickness, m_SheetThickness, value);
                    m_SheetThickness = value;
                    // OnChanged runs after the assignment, so a listener that reads SheetThickness
                    // inside its handler already sees the new value, while the args still carry
                    // the old one.
                    OnChanged(this, ce);
                }
            }
        }

        public double YieldingStrength
        {
            get { return m_YieldingStrength; }
            set
            {
                // NaN compares unequal to everything, itself included, so assigning NaN to a field
                // that already holds NaN passes this guard and raises an event on every
                // assignment.
                if (m_YieldingStrength != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __YieldingStrength, m_YieldingStrength, value);
                    // There is no range check, so a zero or negative strength is stored and
                    // reported like any other value.
                    m_YieldingStrength = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double CrestWidth
        {
            get { return m_CrestWidth; }
            set
            {
                if (m_CrestWidth != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __CrestWidth, m_CrestWidth, value);
                    m_CrestWidth = value;
                    OnChanged(this, ce);
                }
            }
        }

        public bool Continuous
        {
            get { return m_Continuous; }
            set
            {
                // For a bool the guard means an event fires only when the flag flips. Setting true
                // twice in a row from false raises one event, not two.
                if (m_Continuous != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Continuous, m_Continuous, value);
                    m_Continuous = value;
                    OnChanged(this, ce);
                }
            }
        }

        public bool IncludeAsReinf
        {
            get { return m_IncludeAsReinf; }
            set
            {
                if (m_IncludeAsReinf != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __IncludeAsReinf, m_IncludeAsReinf, value);
                    m_IncludeAsReinf = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double TroughWidth
        {
            get { return m_TroughWidth; }
            set
            {
                if (m_TroughWidth != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __TroughWidth, m_TroughWidth, value);
                    m_TroughWidth = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// TroughWidth, TroughSpacing and CrestWidth are stored independently, and no setter
        /// relates one to another.
        /// </summary>
        public double TroughSpacing
        {
            get { return m_TroughSpacing; }
            set
            {
                if (m_TroughSpacing != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __TroughSpacing, m_TroughSpacing, value);
                    m_TroughSpacing = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// This depth and OverallDepthIncludingCrestStiffener are separate fields, and setting one
        /// neither updates nor checks the other.
        /// </summary>
        public double OverallDepthExcludingCrestStiffener
        {
            get { return m_OverallDepthExcludingCrestStiffener; }
            set
            {
                if (m_OverallDepthExcludingCrestStiffener != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __OverallDepthExcludingCrestStiffener, m_OverallDepthExcludingCrestStiffener, value);
                    m_OverallDepthExcludingCrestStiffener = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double TroughStiffenerCentersDistance
        {
            get { return m_TroughStiffenerCentersDistance; }
            set
            {
                if (m_TroughStiffenerCentersDistance != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __TroughStiffenerCentersDistance, m_TroughStiffenerCentersDistance, value);
                    m_TroughStiffenerCentersDistance = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double OverallDepthIncludingCrestStiffener
        {
            get { return m_OverallDepthIncludingCrestStiffener; }
            set
            {
                if (m_OverallDepthIncludingCrestStiffener != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __OverallDepthIncludingCrestStiffener, m_OverallDepthIncludingCrestStiffener, value);
                    m_OverallDepthIncludingCrestStiffener = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// Weight is the numerator base in CalculateDeckWeight, so doubling it doubles every result
        /// that method returns for the same thk.
        /// </summary>
        public double Weight
        {
            get { return m_Weight; }
            set
            {
                if (m_Weight != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __Weight, m_Weight, value);
                    m_Weight = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// Zero and negative counts pass straight through, since the equality guard is the only
        /// test.
        /// </summary>
        public int TroughStiffenerNumber
        {
            get { return m_TroughStiffenerNumber; }
            set
            {
                if (m_TroughStiffenerNumber != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __TroughStiffenerNumber, m_TroughStiffenerNumber, value);
                    m_TroughStiffenerNumber = value;
                    OnChanged(this, ce);
                }
            }
        }

        public double TroughStiffenerWidth
        {
            get { return m_TroughStiffenerWidth; }
            set
            {
                if (m_TroughStiffenerWidth != value)
                {
                    LorvaraChangeEventArgs ce = new LorvaraChangeEventArgs(this.GetType(), __TroughStiffenerWidth, m_TroughStiffenerWidth, value);
                    m_TroughStiffenerWidth = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// Starts as Unknown until a country is assigned.
        /// </summary>
        private LorvaraCountry m_Country = LorvaraCountry.Undefined;
        public LorvaraCountry Country
        {
            get
            {
                return m_Country;
            }
            // Country is an enum compared by value, so assigning the member it already holds
            // raises no event.
            set
            {
                if (m_Country != value)
                {
                    // Country, PublicId and CountryId use the cell-beam change args with an extra
                    // true flag, unlike the geometry properties. Keep that flag if these setters
                    // are rewritten, since listeners may rely on it.
                    LorvaraCellBeamChangeEventArgs ce = new LorvaraCellBeamChangeEventArgs(this.GetType(), __Country, m_Country, value, true);
                    m_Country = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// -1 is the initial value before an id is assigned.
        /// </summary>
        private int m_PublicId = -1;
        public int PublicId
        {
            get
            {
                return m_PublicId;
            }
            set
            {
                // On a fresh object, assigning -1 matches the initial value and raises no event.
                // Any other first id raises one, with -1 as the old value.
                if (m_PublicId != value)
                {
                    LorvaraCellBeamChangeEventArgs ce = new LorvaraCellBeamChangeEventArgs(this.GetType(), __PublicId, m_PublicId, value, true);
                    m_PublicId = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// -1 is the initial value before an id is assigned.
        /// </summary>
        private int m_CountryId = -1;
        public int CountryId
        {
            get
            {
                return m_CountryId;
            }
            set
            {
                // As with PublicId, the first real assignment reports -1 as the old value, because
                // that is where the field starts.
                if (m_CountryId != value)
                {
                    LorvaraCellBeamChangeEventArgs ce = new LorvaraCellBeamChangeEventArgs(this.GetType(), __CountryId, m_CountryId, value, true);
                    m_CountryId = value;
                    OnChanged(this, ce);
                }
            }
        }

        /// <summary>
        /// Scales the stored Weight linearly with thickness, treating Weight as belonging to
        /// SheetThickness. Example: Weight 0.12, SheetThickness 0.9, thk 1.2 gives 0.12 * 1.2 / 0.9
        /// = 0.16. This is double division, so a SheetThickness of zero yields infinity or NaN
        /// instead of throwing.
        /// </summary>
        public double CalculateDeckWeight(double thk)
        {
            // Multiplication runs before division. When thk equals SheetThickness the result is
            // about Weight. A thk of 0 gives 0 while SheetThickness is non-zero, but when Weight
            // or thk is 0 and SheetThickness is also 0, the result is 0 over 0, which is NaN.
            return Weight * thk / SheetThickness;
        }

        /// <summary>
        /// Property names are taken from lambdas, so a rename of a property carries through to the
        /// key passed in its change events. Listeners match on these strings.
        /// </summary>
        public readonly static string __SheetThickness = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.SheetThickness);
        /// <summary>
        /// These keys are static readonly, so each is computed once when the type is initialized,
        /// before any setter of an instance can pass it into change args.
        /// </summary>
        public readonly static string __Continuous = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.Continuous);
        public readonly static string __IncludeAsReinf = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.IncludeAsReinf);
        public readonly static string __OverallDepthIncludingCrestStiffener = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.OverallDepthIncludingCrestStiffener);
        /// <summary>
        /// This field and __OverallDepthExcludingCrestStiffener resolve to the same name. The
        /// setter reports changes under __OverallDepthExcludingCrestStiffener.
        /// </summary>
        public readonly static string __m_OverallDepthExcludingCrestStiffener = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.OverallDepthExcludingCrestStiffener);
        public readonly static string __YieldingStrength = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.YieldingStrength);
        public readonly static string __CrestWidth = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.CrestWidth);
        public readonly static string __TroughSpacing = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.TroughSpacing);
        public readonly static string __TroughWidth = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.TroughWidth);
        public readonly static string __Weight = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.Weight);
        public readonly static string __TroughStiffenerCentersDistance = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.TroughStiffenerCentersDistance);
        public readonly static string __TroughStiffenerWidth = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.TroughStiffenerWidth);
        /// <summary>
        /// This is the key the OverallDepthExcludingCrestStiffener setter passes in its change
        /// args.
        /// </summary>
        public readonly static string __OverallDepthExcludingCrestStiffener = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.OverallDepthExcludingCrestStiffener);
        public readonly static string __TroughStiffenerNumber = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.TroughStiffenerNumber);
        /// <summary>
        /// These last three keys go into the cell-beam change args, while every other key goes into
        /// the plain change args.
        /// </summary>
        public readonly static string __Country = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.Country);
        public readonly static string __PublicId = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.PublicId);
        public readonly static string __CountryId = LorvaraReflectProUtil.GetProName<LorvaraSteelDeck>(s => s.CountryId);
    }
}
