/*
 * Edits and queries a single-segment cellular beam profile stored in m_UnderlyingObject: two tee
 * sections with left and right depths, opening diameter and spacing, stiffeners, and the list of
 * web openings. Most setters compare with the stored value, build a change event holding old and
 * new values, store the value, run Update, then raise OnChanged, so listeners see the recalculated
 * openings. Update clears the cached length, clamps the requested opening count to what fits, and
 * lays the openings out at the pitch, with elongated openings taking extra cells. Length is
 * computed lazily by the derived CalcLength, and several geometry hooks throw
 * NotSupportedException here. The remaining methods derive widths, depths, ratios, mass and
 * surface from this shared state.
 */
namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    using System;
    using System.Collections.Generic;
    using System.Linq.Expressions;
    using Core;
    using Core.Base;
    using Core.Enums;
    using Core.Exceptions;
    using Core.Model;
    using Core.Utility;

    using BeamDataTemplates;

    using ProductDataResources;


    /// <summary>
    /// Defines the <see cref="LorvaraCellBeamSingleSegmentGeometryProfileController" />.
    /// </summary>
    [LorvaraObjectVersion("1.0", "")]
    public abstract class LorvaraCellBeamSingleSegmentGeometryProfileController : LorvaraCellBeamGeometryProfileBaseController
    {
        #region Fields

        /// <summary>
        /// Defines the NOTCALCULATEDLENGTH.
        /// </summary>
        private const double NOTCALCULATEDLENGTH = -1;

        /// <summary>
        /// Defines the m_ActualOpeningTotalNumber.
        /// </summary>
        private int m_ActualOpeningTotalNumber;

        /// <summary>
        /// Defines the m_Length.
        /// </summary>
        private double m_Length = NOTCALCULATEDLENGTH;

        /// <summary>
        /// Defines the m_MaxOpeningsPossible.
        /// </summary>
        private int m_MaxOpeningsPossible;

        /// <summary>
        /// Defines the m_OpeningTotalNumber.
        /// </summary>
        private int m_OpeningTotalNumber = -1;

        /// <summary>
        /// Defines the m_UnderlyingObject.
        /// </summary>
        private readonly LorvaraCellBeamSingleSegmentGeometryProfile m_UnderlyingObject;
        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="LorvaraCellBeamSingleSegmentGeometryProfileController"/> class.
        /// </summary>
        protected LorvaraCellBeamSingleSegmentGeometryProfileController()
        {
            // The base class's underlying object is cast once to the single-segment profile type,
            // and every accessor in this class reads and writes through this typed reference. A
            // base object of any other type makes the cast throw InvalidCastException during
            // construction.
            m_UnderlyingObject =
                (LorvaraCellBeamSingleSegmentGeometryProfile)m_UnderlyingObjectBase;
            // CallUpdate starts true, so each setter below rebuilds the openings at once. While it
            // is false, Update returns immediately, and the events are still raised.
            CallUpdate = true;
            ConnectToChildChangeEvents();
        }
        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets a value indicating whether UseV7TeeDepthLimit.
        /// </summary>
        public bool UseV7TeeDepthLimit
        {
            get => m_UnderlyingObject.UseV7TeeDepthLimit;
            set
            {
                // Unlike most setters here, a change to this flag raises its event without calling
                // Update, so the openings and the cached length stay as they are.
                // UpdateTeeSectionMaxDepths takes its limit flag as an argument and does not read
                // this property.
                if (m_UnderlyingObject.UseV7TeeDepthLimit != value)
                {
                    // The event is built before the store, so it captures the value being
                    // replaced.
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__UseV7TeeDepthLimit,
                        m_UnderlyingObject.UseV7TeeDepthLimit, value);
                    m_UnderlyingObject.UseV7TeeDepthLimit = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Each trial opening dimension passes straight through to the stored profile. Its setter
        /// goes through SetTrailOpening, which raises an event but never runs Update, so the
        /// opening layout and the length stay as they are.
        /// </summary>
        public double TrailOpeningH1
        {
            get => m_UnderlyingObject.TrailOpeningH1;
            // The lambda is the store step. SetTrailOpening receives the current value for the
            // comparison and writes through this delegate only when the new value differs.
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningH1, m_UnderlyingObject.TrailOpeningH1, value, v => m_UnderlyingObject.TrailOpeningH1 = v);
        }

        public double TrailOpeningH2
        {
            get => m_UnderlyingObject.TrailOpeningH2;
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningH2, m_UnderlyingObject.TrailOpeningH2, value, v => m_UnderlyingObject.TrailOpeningH2 = v);
        }

        public double TrailOpeningOutDia
        {
            get => m_UnderlyingObject.TrailOpeningOutDia;
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningOutDia, m_UnderlyingObject.TrailOpeningOutDia, value, v => m_UnderlyingObject.TrailOpeningOutDia = v);
        }

        public double TrailOpeningInDia
        {
            get => m_UnderlyingObject.TrailOpeningInDia;
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningInDia, m_UnderlyingObject.TrailOpeningInDia, value, v => m_UnderlyingObject.TrailOpeningInDia = v);
        }

        public double TrailOpeningUBW
        {
            get => m_UnderlyingObject.TrailOpeningUBW;
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningUBW, m_UnderlyingObject.TrailOpeningUBW, value, v => m_UnderlyingObject.TrailOpeningUBW = v);
        }

        public double TrailOpeningStag
        {
            get => m_UnderlyingObject.TrailOpeningStag;
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningStag, m_UnderlyingObject.TrailOpeningStag, value, v => m_UnderlyingObject.TrailOpeningStag = v);
        }

        public double TrailOpeningVertSpace
        {
            get => m_UnderlyingObject.TrailOpeningVertSpace;
            set => SetTrailOpening(LorvaraCellBeamSingleSegmentGeometryProfile.__TrailOpeningVertSpace, m_UnderlyingObject.TrailOpeningVertSpace, value, v => m_UnderlyingObject.TrailOpeningVertSpace = v);
        }

        /// <summary>
        /// Stores one trial opening dimension and raises its change event when it differs.
        /// </summary>
        private void SetTrailOpening(string name, double oldValue, double value, Action<double> store)
        {
            // The comparison is exact on doubles, so a value equal to the current one raises
            // nothing and stores nothing.
            if (oldValue != value)
            {
                // Among the event args built in this class, only these trial opening setters pass
                // the extra true argument.
                LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), name, oldValue, value, true);
                // The value is stored between building the event and raising it. Listeners
                // therefore read the new value from the profile, while the args hold both the old
                // and the new value.
                store(value);
                OnChanged(this, e);
            }
        }

        /// <summary>
        /// Gets the ProfileGeometryType.
        /// </summary>
        public LorvaraCellBeamProfileGeometryType ProfileGeometryType => m_UnderlyingObject.ProfileGeometryType;

        /// <summary>
        /// Gets the ActualWebOpeningTotalNumber.
        /// </summary>
        public int ActualWebOpeningTotalNumber => UniformSpacing ? m_ActualOpeningTotalNumber : Openings.Count;

        /// <summary>
        /// Sets the WebOpeningTotalNumber.
        /// </summary>
        public int WebOpeningTotalNumber
        {
            set
            {
                // The check is against the requested count, not the actual one. SetMaxWebOpeningNo
                // zeroes m_OpeningTotalNumber first so that this check is sure to pass.
                if (m_OpeningTotalNumber != value)
                {
                    LorvaraChangeEventArgs e =
                        new LorvaraCellBeamChangeEventArgs(GetType(), __WebOpeningTotalNumber, m_OpeningTotalNumber,
                            value);
                    // The actual count is set to the request before Update runs. When Update's
                    // guards pass, it replaces this with the smaller of the request and
                    // m_MaxOpeningsPossible; otherwise the actual count stays equal to the
                    // request. Example: a request of 12 with 10 possible leaves an actual count of
                    // 10.
                    m_OpeningTotalNumber = value;
                    m_ActualOpeningTotalNumber = m_OpeningTotalNumber;
                    // Update runs before OnChanged, so handlers see the openings already added,
                    // removed and repositioned.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the Span.
        /// </summary>
        public override double Span
        {
            get => m_UnderlyingObject.Span;
            set
            {
                if (m_UnderlyingObject.Span != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__Span, m_UnderlyingObject.Span, value);
                    // Span feeds Length through CalcLength, whose base version here throws, so
                    // derived types supply the computation.
                    m_UnderlyingObject.Span = value;
                    // Update clears the cached length first. With a Span of 0 or less it stops
                    // right after that, leaving the opening list untouched, and Length then reads
                    // 0 when Span is exactly 0.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the SupportOffset.
        /// </summary>
        public double SupportOffset
        {
            get => m_UnderlyingObject.SupportOffset;
            set
            {
                if (m_UnderlyingObject.SupportOffset != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__SupportOffset,
                        m_UnderlyingObject.SupportOffset, value);
                    m_UnderlyingObject.SupportOffset = value;
                    // Update does not read SupportOffset itself, but the call still clears the
                    // cached length and re-lays the openings.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the ProfileSegment.
        /// </summary>
        public LorvaraCellBeamProfileSegment ProfileSegment
        {
            get => m_UnderlyingObject.ProfileSegment;
            // Assigning the segment replaces the object that the tee depth properties read. No
            // event is raised and Update does not run, so the cached length and the opening layout
            // stay as they were until another setter triggers Update.
            set => m_UnderlyingObject.ProfileSegment = value;
        }

        /// <summary>
        /// Gets or sets the TopSide.
        /// </summary>
        public LorvaraCellBeamProfileSegmentSide TopSide
        {
            get => m_UnderlyingObject.TopSide;
            // The side setters, like ProfileSegment, store directly and raise no event.
            set => m_UnderlyingObject.TopSide = value;
        }

        /// <summary>
        /// Gets or sets the BotSide.
        /// </summary>
        public LorvaraCellBeamProfileSegmentSide BotSide
        {
            get => m_UnderlyingObject.BotSide;
            set => m_UnderlyingObject.BotSide = value;
        }

        /// <summary>
        /// Gets or sets the Diameter.
        /// </summary>
        public double Diameter
        {
            get => m_UnderlyingObject.Diameter;
            set
            {
                if (m_UnderlyingObject.Diameter != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__Diameter, m_UnderlyingObject.Diameter, value);
                    m_UnderlyingObject.Diameter = value;
                    // Under uniform spacing, Update lays every opening out with this diameter.
                    // Without uniform spacing and with more than one opening, Update takes the
                    // diameter from the last opening instead, so this value then matters for
                    // Update's Diameter <= 0 guard and for diameter-based methods such as
                    // GetLeftEndWebPostWidth and GetTeeSectionMaxDepths.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the Spacing.
        /// </summary>
        public double Spacing
        {
            get => m_UnderlyingObject.Spacing;
            set
            {
                if (m_UnderlyingObject.Spacing != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__Spacing, m_UnderlyingObject.Spacing, value);
                    m_UnderlyingObject.Spacing = value;
                    // Spacing is the pitch between opening centres when spacing is uniform. A
                    // value of 0 or less makes Update skip both the maximum-count calculation and
                    // the layout.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the RingStiffWidth.
        /// </summary>
        public double RingStiffWidth
        {
            get => m_UnderlyingObject.RingStiffWidth;
            set
            {
                if (m_UnderlyingObject.RingStiffWidth != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffWidth,
                        m_UnderlyingObject.RingStiffWidth, value);
                    m_UnderlyingObject.RingStiffWidth = value;
                    // Update passes the ring width, thickness and grade to each circular opening
                    // through UpdateData, so a change reaches every circular opening once Update's
                    // guards pass.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the RingStiffThk.
        /// </summary>
        public double RingStiffThk
        {
            get => m_UnderlyingObject.RingStiffThk;
            set
            {
                if (m_UnderlyingObject.RingStiffThk != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffThk, m_UnderlyingObject.RingStiffThk,
                        value);
                    m_UnderlyingObject.RingStiffThk = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// The SetRingStiffData.
        /// </summary>
        /// <param name="width">The <see cref="double"/>.</param>
        /// <param name="thk">The <see cref="double"/>.</param>
        /// <param name="grade">The <see cref="SteelGrade"/>.</param>
        public void SetRingStiffData(double width, double thk, SteelGrade grade)
        {
            // Three separate setters run in order, so up to three Update calls and three events
            // follow. With CallUpdate false the rebuilds are skipped but the events are still
            // raised.
            RingStiffWidth = width;
            RingStiffThk = thk;
            RingStiffGrade = grade;
        }

        /// <summary>
        /// The GetRingStiffData.
        /// </summary>
        /// <param name="width">The <see cref="double"/>.</param>
        /// <param name="thk">The <see cref="double"/>.</param>
        /// <param name="grade">The <see cref="SteelGrade"/>.</param>
        public void GetRingStiffData(out double width, out double thk, out SteelGrade grade)
        {
            // The values are read through the properties, so these are the profile-wide ring
            // values rather than those of any one opening.
            width = RingStiffWidth;
            thk = RingStiffThk;
            grade = RingStiffGrade;
        }

        /// <summary>
        /// Gets or sets the InfilStiffThk.
        /// </summary>
        public double InfilStiffThk
        {
            get => m_UnderlyingObject.InfilStiffThk;
            set
            {
                if (m_UnderlyingObject.InfilStiffThk != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__InfilStiffThk,
                        m_UnderlyingObject.InfilStiffThk, value);
                    m_UnderlyingObject.InfilStiffThk = value;
                    // Like the ring data, the infill thickness and grade are handed to every
                    // circular opening by Update. UpdateSecData also resets this value from the
                    // two web thicknesses after a section change.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// The GetInfilStiffData.
        /// </summary>
        /// <param name="thk">The <see cref="double"/>.</param>
        /// <param name="grade">The <see cref="SteelGrade"/>.</param>
        public void GetInfilStiffData(out double thk, out SteelGrade grade)
        {
            thk = InfilStiffThk;
            grade = InfilStiffGrade;
        }

        /// <summary>
        /// The SetInfilStiffData.
        /// </summary>
        /// <param name="thk">The <see cref="double"/>.</param>
        /// <param name="grade">The <see cref="SteelGrade"/>.</param>
        public void SetInfilStiffData(double thk, SteelGrade grade)
        {
            // Thickness is set before grade, and each raises its own event and runs its own
            // Update.
            InfilStiffThk = thk;
            InfilStiffGrade = grade;
        }

        /// <summary>
        /// Gets or sets the TopTeeLeftDepth.
        /// </summary>
        public double TopTeeLeftDepth
        {
            get => m_UnderlyingObject.ProfileSegment.TopSide.LeftDepth;
            set
            {
                // The left and right depths of each tee define the profile taper. The
                // depth-at-location methods interpolate between them along Length, and GetMaxDepth
                // and GetMinDepth add the top and bottom depths at each end.
                if (m_UnderlyingObject.ProfileSegment.TopSide.LeftDepth != value)
                {
                    // The event key comes from the lambda-derived names in the Constants region,
                    // not from the profile type's own keys.
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __TopLeftSecDepth,
                        m_UnderlyingObject.ProfileSegment.TopSide.LeftDepth, value);
                    m_UnderlyingObject.ProfileSegment.TopSide.LeftDepth = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the BotTeeLeftDepth.
        /// </summary>
        public double BotTeeLeftDepth
        {
            get => m_UnderlyingObject.ProfileSegment.BotSide.LeftDepth;
            set
            {
                if (m_UnderlyingObject.ProfileSegment.BotSide.LeftDepth != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __BotLeftSecDepth,
                        m_UnderlyingObject.ProfileSegment.BotSide.LeftDepth, value);
                    m_UnderlyingObject.ProfileSegment.BotSide.LeftDepth = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the TopTeeRightDepth.
        /// </summary>
        public double TopTeeRightDepth
        {
            get => m_UnderlyingObject.ProfileSegment.TopSide.RightDepth;
            set
            {
                if (m_UnderlyingObject.ProfileSegment.TopSide.RightDepth != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __TopRightSecDepth,
                        m_UnderlyingObject.ProfileSegment.TopSide.RightDepth, value);
                    m_UnderlyingObject.ProfileSegment.TopSide.RightDepth = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the BotTeeRightDepth.
        /// </summary>
        public double BotTeeRightDepth
        {
            get => m_UnderlyingObject.ProfileSegment.BotSide.RightDepth;
            set
            {
                if (m_UnderlyingObject.ProfileSegment.BotSide.RightDepth != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __BotRightSecDepth,
                        m_UnderlyingObject.ProfileSegment.BotSide.RightDepth, value);
                    m_UnderlyingObject.ProfileSegment.BotSide.RightDepth = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// The SetTopSectionDepths.
        /// </summary>
        /// <param name="left">The <see cref="double"/>.</param>
        /// <param name="right">The <see cref="double"/>.</param>
        public void SetTopSectionDepths(double left, double right)
        {
            // Left is written before right, so between the two calls the tee is briefly tapered,
            // and each write runs its own Update and raises its own event.
            TopTeeLeftDepth = left;
            TopTeeRightDepth = right;
        }

        /// <summary>
        /// The GetTopSectionDepths.
        /// </summary>
        /// <param name="leftDepth">The <see cref="double"/>.</param>
        /// <param name="rightDepth">The <see cref="double"/>.</param>
        public void GetTopSectionDepths(out double leftDepth, out double rightDepth)
        {
            leftDepth = TopTeeLeftDepth;
            rightDepth = TopTeeRightDepth;
        }

        /// <summary>
        /// The SetBotSectionDepths.
        /// </summary>
        /// <param name="left">The <see cref="double"/>.</param>
        /// <param name="right">The <see cref="double"/>.</param>
        public void SetBotSectionDepths(double left, double right)
        {
            // These follow the same order as the top pair: left, then right, each with its own
            // event.
            BotTeeLeftDepth = left;
            BotTeeRightDepth = right;
        }

        /// <summary>
        /// The GetBotSectionDepths.
        /// </summary>
        /// <param name="leftDepth">The <see cref="double"/>.</param>
        /// <param name="rightDepth">The <see cref="double"/>.</param>
        public void GetBotSectionDepths(out double leftDepth, out double rightDepth)
        {
            leftDepth = BotTeeLeftDepth;
            rightDepth = BotTeeRightDepth;
        }

        /// <summary>
        /// Gets or sets the CuttingType.
        /// </summary>
        public LorvaraCellBeamProfileCuttingType CuttingType
        {
            get => m_UnderlyingObject.CuttingType;
            set
            {
                if (m_UnderlyingObject.CuttingType != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__CuttingType, m_UnderlyingObject.CuttingType,
                        value);
                    m_UnderlyingObject.CuttingType = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the BotSecGradeType.
        /// </summary>
        public SteelGrade BotSecGradeType
        {
            get
            {
                // The material is reached through ProfileSegment.BotSide's cross section and must
                // be a LorvaraSteelMaterialBase. The as cast yields null for any other material,
                // and the next access then throws NullReferenceException.
                LorvaraSteelMaterialBase material = m_UnderlyingObject.ProfileSegment.BotSide.CorssSection.Material as LorvaraSteelMaterialBase;
                // A grade name that SteelGrade.TryParse recognises returns the parsed grade. Any
                // other name is wrapped with the material's own py, so a custom strength is kept.
                if (SteelGrade.TryParse(material.GradeName, out SteelGrade grade))
                    return grade;
                else
                    return new SteelGrade(material.GradeName, material.py);
            }
            set
            {
                LorvaraSteelMaterialBase material = m_UnderlyingObject.ProfileSegment.BotSide.CorssSection.Material as LorvaraSteelMaterialBase;
                // Only the grade name is compared. A value with the same name but a different Py
                // leaves the material untouched and raises nothing.
                if (material.GradeName != value.GradeName)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__BotSecGradeType, material.GradeName,
                        value.GradeName);
                    // The name and py are written together, so the material's strength follows the
                    // chosen grade.
                    material.GradeName = value.GradeName;
                    material.py = value.Py;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the TopSecGradeType.
        /// </summary>
        public SteelGrade TopSecGradeType
        {
            get
            {
                // This uses the same lookup and fallback as the bottom grade, applied to the top
                // tee's material.
                LorvaraSteelMaterialBase material = m_UnderlyingObject.ProfileSegment.TopSide.CorssSection.Material as LorvaraSteelMaterialBase;
                if (SteelGrade.TryParse(material.GradeName, out SteelGrade grade))
                    return grade;
                else
                    return new SteelGrade(material.GradeName, material.py);
            }
            set
            {
                LorvaraSteelMaterialBase material = m_UnderlyingObject.ProfileSegment.TopSide.CorssSection.Material as LorvaraSteelMaterialBase;
                // As on the bottom tee, a change is detected by grade name alone.
                if (material.GradeName != value.GradeName)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__TopSecGradeType, material.GradeName,
                        value.GradeName);
                    material.GradeName = value.GradeName;
                    material.py = value.Py;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// The GetTaperedSecGradeType.
        /// </summary>
        /// <returns>The <see cref="SteelGrade"/>.</returns>
        public SteelGrade GetTaperedSecGradeType() => TopSecGradeType;

        /// <summary>
        /// Gets or sets the InfilStiffGrade.
        /// </summary>
        public SteelGrade InfilStiffGrade
        {
            get => m_UnderlyingObject.InfilStiffGrade;
            set
            {
                if (m_UnderlyingObject.InfilStiffGrade != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__InfilStiffGrade,
                        m_UnderlyingObject.InfilStiffGrade, value);
                    m_UnderlyingObject.InfilStiffGrade = value;
                    // On a change, Update passes the new grade into each circular opening along
                    // with the infill thickness.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the RingStiffGrade.
        /// </summary>
        public SteelGrade RingStiffGrade
        {
            get => m_UnderlyingObject.RingStiffGrade;
            set
            {
                if (m_UnderlyingObject.RingStiffGrade != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffGrade,
                        m_UnderlyingObject.RingStiffGrade, value);
                    m_UnderlyingObject.RingStiffGrade = value;
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the HorizStiffGrade.
        /// </summary>
        public SteelGrade HorizStiffGrade
        {
            get => m_UnderlyingObject.HorizStiffGrade;
            set
            {
                if (m_UnderlyingObject.HorizStiffGrade != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__HorizStiffGrade,
                        m_UnderlyingObject.HorizStiffGrade, value);
                    m_UnderlyingObject.HorizStiffGrade = value;
                    // Update does not pass this grade to any opening. The call still clears the
                    // cached length and re-lays the openings.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets or sets the FirstWebOpeningDistanceToLeftSupport.
        /// </summary>
        public double FirstWebOpeningDistanceToLeftSupport
        {
            get => m_UnderlyingObject.FirstWebOpeningDistanceToLeftSupport;
            set
            {
                if (m_UnderlyingObject.FirstWebOpeningDistanceToLeftSupport != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                        LorvaraCellBeamSingleSegmentGeometryProfile.__FirstWebOpeningDistanceToLeftSupport,
                        m_UnderlyingObject.FirstWebOpeningDistanceToLeftSupport, value);
                    m_UnderlyingObject.FirstWebOpeningDistanceToLeftSupport = value;
                    // This offset places the first opening in Update and is subtracted in the
                    // maximum-count formula. GetLeftEndWebPostWidth also measures from it.
                    Update();
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// Gets the LastWebOpeningDistanceToRightSupport.
        /// </summary>
        public double LastWebOpeningDistanceToRightSupport => Openings.Count > 0 ? Length - Openings[Openings.Count - 1].DistanceFromLeft : Length;

        /// <summary>
        /// Gets the Length.
        /// </summary>
        public override double Length => (m_Length == NOTCALCULATEDLENGTH)
            ? m_Length = (m_UnderlyingObject.Span == 0) ? 0 : CalcLength()
            : m_Length;

        /// <summary>
        /// Gets or sets a value indicating whether Update recalculates the openings.
        /// </summary>
        public bool CallUpdate { get; set; }
        #endregion

        #region Methods

        /// <summary>
        /// The GetBotSecWidth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetBotSecWidth() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).WidthOfSection;

        /// <summary>
        /// The GetTopSecWidth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetTopSecWidth() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).WidthOfSection;

        /// <summary>
        /// The GetBotSecFlangeThk.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetBotSecFlangeThk() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfFlange;

        /// <summary>
        /// The GetTopSecFlangeThk.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetTopSecFlangeThk() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfFlange;

        /// <summary>
        /// The GetBotSecWebThk.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetBotSecWebThk() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfWeb;

        /// <summary>
        /// The GetTopSecWebThk.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetTopSecWebThk() => ((LorvaraCellBeamUCrossSec)(m_UnderlyingObject.TopSide.CorssSection)).ThicknessOfWeb;

        /// <summary>
        /// The GetBotSecRootRadius.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetBotSecRootRadius() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).Radius;

        /// <summary>
        /// The GetTopSecRootRadius.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetTopSecRootRadius() => ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).Radius;

        /// <summary>
        /// The GetBotSecPy.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetBotSecPy() => ((LorvaraSteelMaterialBase)m_UnderlyingObject.BotSide.CorssSection.Material).py;

        /// <summary>
        /// The GetTopSecPy.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetTopSecPy() => ((LorvaraSteelMaterialBase)m_UnderlyingObject.TopSide.CorssSection.Material).py;

        /// <summary>
        /// The GetTopSec.
        /// </summary>
        /// <returns>The <see cref="LorvaraCellBeamUCrossSec"/>.</returns>
        public LorvaraCellBeamUCrossSec GetTopSec() => (LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection;

        /// <summary>
        /// The GetBotSec.
        /// </summary>
        /// <returns>The <see cref="LorvaraCellBeamUCrossSec"/>.</returns>
        public LorvaraCellBeamUCrossSec GetBotSec() => (LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection;

        /// <summary>
        /// The GetTopSecName.
        /// </summary>
        /// <returns>The <see cref="string"/>.</returns>
        public string GetTopSecName() => m_UnderlyingObject.TopSide.CorssSection.Name;

        /// <summary>
        /// The GetTopSecType.
        /// </summary>
        /// <returns>The <see cref="LorvaraCrossSectionType"/>.</returns>
        public LorvaraCrossSectionType GetTopSecType() => m_UnderlyingObject.TopSide.CorssSection.SectionType;

        /// <summary>
        /// The GetBotSecType.
        /// </summary>
        /// <returns>The <see cref="LorvaraCrossSectionType"/>.</returns>
        public LorvaraCrossSectionType GetBotSecType() => m_UnderlyingObject.BotSide.CorssSection.SectionType;

        /// <summary>
        /// The GetBotSecName.
        /// </summary>
        /// <returns>The <see cref="string"/>.</returns>
        public string GetBotSecName() => m_UnderlyingObject.BotSide.CorssSection.Name;

        /// <summary>
        /// The GetTopSecTableIndex.
        /// </summary>
        /// <returns>The <see cref="int"/>.</returns>
        public int GetTopSecTableIndex() => m_UnderlyingObject.TopSide.CorssSection.TableIndex;

        /// <summary>
        /// The GetBotSecTableIndex.
        /// </summary>
        /// <returns>The <see cref="int"/>.</returns>
        public int GetBotSecTableIndex() => m_UnderlyingObject.BotSide.CorssSection.TableIndex;

        /// <summary>
        /// The GetLeftEndWebPostWidth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetLeftEndWebPostWidth()
        {
            // Opening 0's type is read here. With no openings, GetWebOpeningType returns Circular
            // without indexing, so an empty profile still yields a width from the first-opening
            // offset.
            double d = Diameter;
            double s = Spacing;
            GetWebOpeningType(0, out LorvaraWebOpeningType type);
            // The offset is measured to the first opening's stored position. For elongated
            // openings, Update stores that position at the middle of the cells, which is why the
            // branches below subtract extra cell offsets.
            double length = FirstWebOpeningDistanceToLeftSupport;
            double width;
            // Worked numbers with d 400 and s 600: a circular opening at 300 gives 300 - 200 =
            // 100. A two-cell opening stored at 600 gives 600 - 400 - 100 = 100. A three-cell
            // opening stored at 900 gives 900 - 200 - 600 = 100. Rectangular uses the circular
            // rule, and any other type throws NotSupportedException.
            if (type == LorvaraWebOpeningType.Circular)
                width = length - (d / 2);
            else if (type == LorvaraWebOpeningType.Elongated3CellElongated)
                width = length - d - ((s - d) / 2);
            else if (type == LorvaraWebOpeningType.Elongated3CellToothed)
                width = length - (d / 2) - s;
            else if (type == LorvaraWebOpeningType.Rectangular)
                width = length - (d / 2);
            else
                throw new NotSupportedException();
            // InfillRigid1 adds one spacing and InfillNonRigid2 adds half a diameter to the end
            // post width. Other stiffener types, and non-circular openings (which report None),
            // add nothing. Example: 100 + 600 = 700 with InfillRigid1.
            GetWebOpeningStiff(0, out LorvaraCellBeamCircularWebOpeningStiffType stiffType);
            if (stiffType == LorvaraCellBeamCircularWebOpeningStiffType.InfillRigid1)
                width += s;
            if (stiffType == LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid2)
                width += d / 2;
            return width;
        }

        /// <summary>
        /// The GetRightEndWebPostWidth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetRightEndWebPostWidth()
        {
            double d = Diameter;
            double s = Spacing;
            // The last opening is used, so at least one opening is needed. With an empty list,
            // GetWebOpeningType returns early, but the indexers at index - 1 throw
            // ArgumentOutOfRangeException.
            int index = m_UnderlyingObject.Openings.Count;
            GetWebOpeningType(index - 1, out LorvaraWebOpeningType type);
            // This is Length minus the last opening's DistanceFromLeft.
            double length = LastWebOpeningDistanceToRightSupport;
            _ = Openings[index - 1].Diameter;
            double openingLength = Openings[index - 1].Length;
            double width;
            // Without uniform spacing, the width comes from the last opening's own length alone,
            // and stiffeners are not considered. Example: 400 left over with a 400-long opening
            // gives 400 - 200 = 200.
            if (!UniformSpacing)
            {
                width = length - (openingLength / 2);
                return width;
            }

            // These rules mirror the left end, measured to the last opening's stored position.
            // Circular and rectangular subtract half the diameter, and the elongated types
            // subtract their extra cell offsets. With d 400 and s 600, a two-cell opening 600 from
            // the end leaves 100.
            if (type == LorvaraWebOpeningType.Circular)
                width = length - (d / 2);
            else if (type == LorvaraWebOpeningType.Rectangular)
                width = length - (d / 2);
            else if (type == LorvaraWebOpeningType.Elongated3CellElongated)
                width = length - d - ((s - d) / 2);
            else if (type == LorvaraWebOpeningType.Elongated3CellToothed)
                width = length - (d / 2) - s;
            else
                throw new NotSupportedException();
            // At this end, InfillRigid1 adds one spacing and InfillNonRigid4 adds half a diameter;
            // other types add nothing.
            GetWebOpeningStiff(index - 1, out LorvaraCellBeamCircularWebOpeningStiffType stiffType);
            if (stiffType == LorvaraCellBeamCircularWebOpeningStiffType.InfillRigid1)
                width += s;
            if (stiffType == LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid4)
                width += d / 2;
            return width;
        }

        /// <summary>
        /// The GetMaxDepth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public override double GetMaxDepth()
            => Math.Max(m_UnderlyingObject.BotSide.LeftDepth + m_UnderlyingObject.TopSide.LeftDepth,
                                 m_UnderlyingObject.BotSide.RightDepth + m_UnderlyingObject.TopSide.RightDepth);

        /// <summary>
        /// The GetMinDepth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public override double GetMinDepth()
            => Math.Min(m_UnderlyingObject.BotSide.LeftDepth + m_UnderlyingObject.TopSide.LeftDepth,
                                 m_UnderlyingObject.BotSide.RightDepth + m_UnderlyingObject.TopSide.RightDepth);

        /// <summary>
        /// The GetLeftDepth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetLeftDepth() => m_UnderlyingObject.BotSide.LeftDepth + m_UnderlyingObject.TopSide.LeftDepth;

        /// <summary>
        /// The GetRightDepth.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetRightDepth() => m_UnderlyingObject.BotSide.RightDepth + m_UnderlyingObject.TopSide.RightDepth;

        /// <summary>
        /// The GetDepthWebThkRatio.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetDepthWebThkRatio()
        {
            // All six dimensions come from the top and bottom sections cast to
            // LorvaraCellBeamUCrossSec. Any other section type throws InvalidCastException.
            double topFlangeThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfFlange;
            double topRadius = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).Radius;
            double topWebThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfWeb;
            double botFlangeThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfFlange;
            double botRadius = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).Radius;
            double botWebThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfWeb;
            // The clear web height is the deeper end's total depth less both root radii and both
            // flange thicknesses. Example: 600 - 10 - 10 - 15 - 15 = 550.
            double webDepth = GetMaxDepth() - topRadius - botRadius - topFlangeThk - botFlangeThk;
            // The thinner web governs, so webs of 9 and 10 give 550 / 9, about 61.1. A web
            // thickness of 0 yields infinity or NaN through double division.
            double webThk = Math.Min(topWebThk, botWebThk);
            return webDepth / webThk;
        }

        /// <summary>
        /// The CalcLength.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public virtual double CalcLength() => throw new NotSupportedException();

        /// <summary>
        /// The HasElongatedOpenings.
        /// </summary>
        /// <returns>The <see cref="bool"/>.</returns>
        public bool HasElongatedOpenings()
        {
            // The loop returns on the first two-cell or three-cell opening, and an empty list
            // gives false.
            for (int i = 0; i < Openings.Count; i++)
                if (Openings[i].Type == LorvaraWebOpeningType.Elongated3CellElongated ||
                    Openings[i].Type == LorvaraWebOpeningType.Elongated3CellToothed)
                    return true;
            return false;
        }

        /// <summary>
        /// The HasRingStiff.
        /// </summary>
        /// <returns>The <see cref="bool"/>.</returns>
        public bool HasRingStiff()
        {
            // Only circular openings are asked whether they carry a ring stiffener, and an empty
            // list gives false.
            for (int i = 0; i < Openings.Count; i++)
                if (Openings[i].Type == LorvaraWebOpeningType.Circular && Openings[i].HasRingStiff())
                    return true;
            return false;
        }

        /// <summary>
        /// The CalcBottomFlangeAngle.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public virtual double CalcBottomFlangeAngle() => throw new NotSupportedException();

        /// <summary>
        /// The CalcTopFlangeAngle.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public virtual double CalcTopFlangeAngle() => throw new NotSupportedException();

        /// <summary>
        /// The GetTopCrossSectionAt.
        /// </summary>
        /// <param name="location">The <see cref="double"/>.</param>
        /// <returns>The <see cref="ILorvaraCrossSection"/>.</returns>
        public override ILorvaraCrossSection GetTopCrossSectionAt(double location) => m_UnderlyingObject.TopSide.CorssSection;

        /// <summary>
        /// The GetTopDepthAt.
        /// </summary>
        /// <param name="location">The <see cref="double"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public override double GetTopDepthAt(double location) => m_UnderlyingObject.TopSide.LeftDepth -
                                                                       (location * ((m_UnderlyingObject.TopSide.LeftDepth - m_UnderlyingObject.TopSide.RightDepth) /
                                                                                Length));

        /// <summary>
        /// The GetBotCrossSectionAt.
        /// </summary>
        /// <param name="location">The <see cref="double"/>.</param>
        /// <returns>The <see cref="ILorvaraCrossSection"/>.</returns>
        public override ILorvaraCrossSection GetBotCrossSectionAt(double location) => m_UnderlyingObject.BotSide.CorssSection;

        /// <summary>
        /// The GetBotDepthAt.
        /// </summary>
        /// <param name="location">The <see cref="double"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public override double GetBotDepthAt(double location) => m_UnderlyingObject.BotSide.LeftDepth -
                                                                      (location * ((m_UnderlyingObject.BotSide.LeftDepth - m_UnderlyingObject.BotSide.RightDepth) /
                                                                               Length));

        /// <summary>
        /// The GetDepthAt.
        /// </summary>
        /// <param name="location">The <see cref="double"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetDepthAt(double location) => GetBotDepthAt(location) + GetTopDepthAt(location);

        /// <summary>
        /// The asymR.
        /// </summary>
        /// <returns>The <see cref="double"/>.</returns>
        public double asymR()
        {
            //R=i/o
            double d = m_UnderlyingObject.Diameter;
            // All cross-section values come from the two U sections, and the depths come straight
            // from the sides rather than through ProfileSegment.
            double topflangeWidth = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).WidthOfSection;
            double topflangeThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfFlange;
            double topradius = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).Radius;
            double topwebThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfWeb;
            double botflangeWidth = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).WidthOfSection;
            double botflangeThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfFlange;
            double botradius = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).Radius;
            double botwebThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfWeb;
            double topleftdepth = m_UnderlyingObject.TopSide.LeftDepth;
            double botleftdepth = m_UnderlyingObject.BotSide.LeftDepth;
            double toprightdepth = m_UnderlyingObject.TopSide.RightDepth;
            double botrightdepth = m_UnderlyingObject.BotSide.RightDepth;
            // Only parallel tees are handled. If either tee's left and right depths differ,
            // NotSupportedException is thrown.
            if (topleftdepth != toprightdepth || botleftdepth != botrightdepth)
                throw new NotSupportedException("see asymR function");

            // Each tee's area is its flange, plus its two root fillets, plus the web from the
            // flange down to the opening edge, where h = depth - d/2 - flange thickness. Example:
            // depth 300, d 400 and flange 15 give h1 = 85.
            double flangeArea1 = topflangeWidth * topflangeThk;
            // For a root radius r, the fillet term is r² (2 - π/2), covering the two corners of
            // one tee.
            double corner1Area = topradius * topradius * (2 - (Math.PI / 2));
            double h1 = topleftdepth - (d / 2) - topflangeThk;
            double web1Area = topwebThk * h1;
            double area1 = flangeArea1 + corner1Area + web1Area;
            double flangeArea2 = botflangeWidth * botflangeThk;
            // corner1Area and web1Area are reused for the bottom tee.
            corner1Area = botradius * botradius * (2 - (Math.PI / 2));
            double h2 = botleftdepth - (d / 2) - botflangeThk;
            web1Area = botwebThk * h2;
            double area2 = flangeArea2 + corner1Area + web1Area;
            // The ratio is folded to at most 1, so it does not depend on which tee is larger:
            // areas 5000 and 8000 give 0.625 either way. A bottom area of 0 gives infinity, which
            // the fold turns into 0.
            double r = area1 / area2;
            if (r > 1)
                r = 1 / r;
            return r;
        }

        /// <summary>
        /// The SetWebOpeningType for segment 1.
        /// </summary>
        /// <param name="openingIndex"></param>
        /// <param name="type"></param>
        public void SetWebOpeningType(int openingIndex, LorvaraWebOpeningType type)
        {
            // OpeningIndexIsOutOfRange builds the exception object. It is called once to test and
            // again to throw, a pattern shared by every index-taking method here.
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            // The old type decides, in the uniform branch, how many neighbouring openings are
            // added or removed. Requesting the current type returns with no event.
            LorvaraWebOpeningType oldType = m_UnderlyingObject.Openings[openingIndex].Type;
            if (oldType == type)
                return;

            // The event args carry index and type pairs. The old half is read before the list is
            // touched.
            LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                __WebOpeningType, new object[] { openingIndex, m_UnderlyingObject.Openings[openingIndex].Type },
                new object[] { openingIndex, type });
            // Without uniform spacing the opening is replaced in place and the list length is
            // kept. A request for a toothed type, or for a two-cell type on one of the last two
            // openings, leaves newOpening null.
            if (!UniformSpacing)
            {
                LorvaraCellBeamWebOpeningBase newOpening = null;
                if (type == LorvaraWebOpeningType.Circular)
                {
                    newOpening = new LorvaraCellBeamCircularWebOpening();
                }
                else if (type == LorvaraWebOpeningType.Rectangular)
                {
                    newOpening = new LorvaraCellBeamRectangularWebOpening();
                }
                else if (type == LorvaraWebOpeningType.Elongated3CellElongated
                         && (openingIndex <= Openings.Count - 2))
                {
                    newOpening = new LorvaraCellBeamElongatedWebOpening();
                    ((LorvaraCellBeamElongatedWebOpening)newOpening).ElongatationType = LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType.TwoCells;
                }
                if (newOpening == null)
                {
                    return;
                }
                // The replacement takes over the old position and is given the profile Diameter as
                // both its diameter and its length, whatever the old opening held.
                newOpening.DistanceFromLeft = Openings[openingIndex].DistanceFromLeft;
                newOpening.Diameter = Diameter;
                newOpening.Length = Diameter;
                Openings[openingIndex] = newOpening;
                Update();
                OnChanged(this, e);
                return;
            }

            // Under uniform spacing, a two-cell opening covers one extra cell and a three-cell
            // opening two. Changing the type adds or removes neighbouring circular openings so the
            // total number of cells stays the same, and Update then re-lays the positions. A
            // Rectangular request in this branch stores a circular opening.
            if (type == LorvaraWebOpeningType.Circular || type == LorvaraWebOpeningType.Rectangular)
            {
                LorvaraCellBeamCircularWebOpening circularWebOpening = new LorvaraCellBeamCircularWebOpening();
                circularWebOpening.DistanceFromLeft = Openings[openingIndex].DistanceFromLeft;
                circularWebOpening.Diameter = Diameter;
                circularWebOpening.Length = Diameter;
                Openings[openingIndex] = circularWebOpening;
                // i is the number of extra cells the old opening covered: 0 for circular or
                // rectangular, 1 for two-cell, 2 for three-cell. That many circular openings are
                // inserted after the replaced one.
                int i = 0;
                if (oldType == LorvaraWebOpeningType.Elongated3CellElongated)
                {
                    i = 1;
                }
                else if (oldType == LorvaraWebOpeningType.Elongated3CellToothed)
                {
                    i = 2;
                }
                for (int j = 0; j < i; j++)
                {
                    circularWebOpening = new LorvaraCellBeamCircularWebOpening();
                    // Each inserted circle is offset a further spacing from the replaced opening's
                    // position. When its guards pass, Update later overwrites DistanceFromLeft and
                    // copies the diameter and stiffener data.
                    circularWebOpening.DistanceFromLeft = Openings[openingIndex].DistanceFromLeft + (((1 + j) * Spacing));
                    circularWebOpening.Diameter = Diameter;
                    Openings.Insert(openingIndex + 1, circularWebOpening);
                }
            }
            else if (type == LorvaraWebOpeningType.Elongated3CellElongated && (openingIndex <= Openings.Count - 2))
            {
                // This branch is reached only when at least one opening follows this one (index at
                // most Count - 2). Its length is one spacing plus a diameter, for example 600 +
                // 400 = 1000.
                LorvaraCellBeamElongatedWebOpening elongatedWebOpening = new LorvaraCellBeamElongatedWebOpening();
                elongatedWebOpening.ElongatationType = LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType.TwoCells;
                elongatedWebOpening.DistanceFromLeft = Openings[openingIndex].DistanceFromLeft;
                elongatedWebOpening.Diameter = Diameter;
                elongatedWebOpening.Length = Spacing + Diameter;
                Openings[openingIndex] = elongatedWebOpening;
                // From circular, the next opening is absorbed into this one and removed. From
                // three-cell, one cell is handed back as a circle placed two spacings to the
                // right.
                if (oldType == LorvaraWebOpeningType.Circular)
                {
                    Openings.RemoveAt(openingIndex + 1);
                }
                if (oldType == LorvaraWebOpeningType.Elongated3CellToothed)
                {
                    LorvaraCellBeamCircularWebOpening circularWebOpening = new LorvaraCellBeamCircularWebOpening();
                    circularWebOpening.DistanceFromLeft = Openings[openingIndex].DistanceFromLeft +
                                                          (((1 + 1) * Spacing));
                    circularWebOpening.Diameter = Diameter;
                    Openings.Insert(openingIndex + 1, circularWebOpening);
                }
            }
            else if (type == LorvaraWebOpeningType.Elongated3CellToothed && (openingIndex <= Openings.Count - 3))
            {
                // This branch needs two openings after this one (index at most Count - 3). Its
                // length is two spacings plus a diameter: 2 × 600 + 400 = 1600.
                LorvaraCellBeamElongatedWebOpening elongatedWebOpening = new LorvaraCellBeamElongatedWebOpening();
                elongatedWebOpening.ElongatationType =
                    LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType.ThreeCells;
                elongatedWebOpening.DistanceFromLeft = Openings[openingIndex].DistanceFromLeft;
                elongatedWebOpening.Diameter = Diameter;
                elongatedWebOpening.Length = (2 * Spacing) + Diameter;
                Openings[openingIndex] = elongatedWebOpening;
                // From circular, the two following openings are absorbed. From two-cell only one
                // is, since that opening already covered one extra cell.
                if (oldType == LorvaraWebOpeningType.Circular)
                {
                    Openings.RemoveAt(openingIndex + 1);
                    Openings.RemoveAt(openingIndex + 1);
                }
                if (oldType == LorvaraWebOpeningType.Elongated3CellElongated)
                {
                    Openings.RemoveAt(openingIndex + 1);
                }
            }
            else
            {
                // Any other request, including an elongated type too near the end of the list,
                // leaves the list unchanged and raises no event.
                return;
            }
            // Update runs before the event, so listeners see the positions already re-laid.
            Update();
            OnChanged(this, e);
        }

        /// <summary>
        /// The GetCrossSectionLocations.
        /// </summary>
        /// <returns>The <see cref="double[]"/>.</returns>
        public override double[] GetCrossSectionLocations()
        {
            int nOpenings = Openings.Count;
            double length = Length;
            // No openings or a Length of zero throws a plain Exception. CalcMassAndSurface calls
            // this method, so the same rule applies there.
            if (nOpenings <= 0 || length == 0)
                throw new Exception();
            // The layout is the start, then each opening's stored position in list order, then the
            // end. Openings at 300 and 900 on a 6000 beam give [0, 300, 900, 6000], and elongated
            // openings contribute their middle position.
            double[] locations = new double[nOpenings + 2];
            locations[0] = 0;
            for (int iLoc = 0; iLoc < nOpenings; iLoc++)
            {
                locations[iLoc + 1] = Openings[iLoc].DistanceFromLeft;
            }
            locations[nOpenings + 1] = length;
            return locations;
        }

        /// <summary>
        /// The GetOpeningAt.
        /// </summary>
        /// <param name="location">The <see cref="double"/>.</param>
        /// <returns>The <see cref="ILorvaraOpening"/>.</returns>
        public override ILorvaraOpening GetOpeningAt(double location)
        {
            for (int nOpeningsLoc = Openings.Count, iOpLoc = 0; iOpLoc < nOpeningsLoc; iOpLoc++)
            {
                // The match uses exact double equality, so only a location equal to a stored
                // DistanceFromLeft returns an opening. The end points 0 and Length return null
                // unless an opening sits exactly there.
                if (Openings[iOpLoc].DistanceFromLeft == location)
                {
                    return Openings[iOpLoc];
                }
            }

            return null;
        }

        /// <summary>
        /// The GetSecDim.
        /// </summary>
        /// <param name="topflangeWidth">The <see cref="double"/>.</param>
        /// <param name="topflangeThk">The <see cref="double"/>.</param>
        /// <param name="topwebThk">The <see cref="double"/>.</param>
        /// <param name="topradius">The <see cref="double"/>.</param>
        /// <param name="topSecShape">The <see cref="LorvaraCrossSectionType"/>.</param>
        /// <param name="topSecTableIndex">The <see cref="int"/>.</param>
        /// <param name="botflangeWidth">The <see cref="double"/>.</param>
        /// <param name="botflangeThk">The <see cref="double"/>.</param>
        /// <param name="botwebThk">The <see cref="double"/>.</param>
        /// <param name="botradius">The <see cref="double"/>.</param>
        /// <param name="botSecShape">The <see cref="LorvaraCrossSectionType"/>.</param>
        /// <param name="botSecTableIndex">The <see cref="int"/>.</param>
        public void GetSecDim(out double topflangeWidth, out double topflangeThk, out double topwebThk,
                                     out double topradius, out LorvaraCrossSectionType topSecShape,
                                     out int topSecTableIndex, out double botflangeWidth, out double botflangeThk,
                                     out double botwebThk, out double botradius, out LorvaraCrossSectionType botSecShape,
                                     out int botSecTableIndex)
        {
            // Both sections must be LorvaraCellBeamUCrossSec, and each value is read straight from
            // its section object.
            LorvaraCellBeamUCrossSec topSection = (LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection;
            topflangeWidth = topSection.WidthOfSection;
            topflangeThk = topSection.ThicknessOfFlange;
            topwebThk = topSection.ThicknessOfWeb;
            topradius = topSection.Radius;
            topSecShape = topSection.SectionType;
            topSecTableIndex = topSection.TableIndex;
            LorvaraCellBeamUCrossSec botSection = (LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection;
            botflangeWidth = botSection.WidthOfSection;
            botflangeThk = botSection.ThicknessOfFlange;
            botwebThk = botSection.ThicknessOfWeb;
            botradius = botSection.Radius;
            botSecShape = botSection.SectionType;
            botSecTableIndex = botSection.TableIndex;
        }

        /// <summary>
        /// The SetSecDim for segment 1.
        /// </summary>
        /// <param name="topflangeWidth">The <see cref="double"/>.</param>
        /// <param name="topflangeThk">The <see cref="double"/>.</param>
        /// <param name="topwebThk">The <see cref="double"/>.</param>
        /// <param name="topradius">The <see cref="double"/>.</param>
        /// <param name="botflangeWidth">The <see cref="double"/>.</param>
        /// <param name="botflangeThk">The <see cref="double"/>.</param>
        /// <param name="botwebThk">The <see cref="double"/>.</param>
        /// <param name="botradius">The <see cref="double"/>.</param>
        public void SetSecDim(double topflangeWidth, double topflangeThk, double topwebThk, double topradius,
                                     double botflangeWidth, double botflangeThk, double botwebThk, double botradius)
        {
            // User-entered dimensions are marked Custom with table index -1 and passed with
            // cutting type User. UpdateSecData then looks the section up with these values; when
            // the lookup returns null, it clears the section name and leaves the depth as it was.
            UpdateSecData(LorvaraCellBeamProfileCuttingType.User, topflangeWidth, topflangeThk, topwebThk, topradius,
                                                        LorvaraCrossSectionType.Custom, -1,
                                                        botflangeWidth, botflangeThk, botwebThk, botradius,
                                                        LorvaraCrossSectionType.Custom, -1);
        }

        /// <summary>
        /// The SetSecDim for segment 1.
        /// </summary>
        /// <param name="topSecShape">The <see cref="LorvaraCrossSectionType"/>.</param>
        /// <param name="topSecTableIndex">The <see cref="int"/>.</param>
        /// <param name="botSecShape">The <see cref="LorvaraCrossSectionType"/>.</param>
        /// <param name="botSecTableIndex">The <see cref="int"/>.</param>
        public void SetSecDim(LorvaraCrossSectionType topSecShape, int topSecTableIndex,
            LorvaraCrossSectionType botSecShape, int botSecTableIndex)
        {
            // Both table entries are read first. A null entry makes the dimension reads below
            // throw NullReferenceException, so each shape and index pair must exist in the
            // resource manager.
            LorvaraCellBeamUCrossSecResourceData topSec =
                LorvaraCellBeamCrossSectionResourceManager.GetSection(topSecShape, topSecTableIndex);
            LorvaraCellBeamUCrossSecResourceData botSec =
                LorvaraCellBeamCrossSectionResourceManager.GetSection(botSecShape, botSecTableIndex);
            UpdateSecData(LorvaraCellBeamProfileCuttingType.Standard, topSec.WidthOfSection,
                                                       topSec.ThicknessOfFlange, topSec.ThicknessOfWeb,
                                                       topSec.Radius, topSecShape, topSecTableIndex,
                                                       botSec.WidthOfSection,
                                                       botSec.ThicknessOfFlange, botSec.ThicknessOfWeb,
                                                       botSec.Radius, botSecShape, botSecTableIndex);
        }

        /// <summary>
        /// The GetWebOpeningCount.
        /// </summary>
        /// <returns>The <see cref="int"/>.</returns>
        public int GetWebOpeningCount() => Openings.Count;

        /// <summary>
        /// The WebOpeningHasHorizStiff.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public bool WebOpeningHasHorizStiff(int openingIndex)
        {
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }
            // The question goes to the opening itself once the index has passed the range check.
            return Openings[openingIndex].HasHorizStiff();
        }

        /// <summary>
        /// The SetWebOpeningStiff.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <param name="type">The <see cref="LorvaraCellBeamCircularWebOpeningStiffType"/>.</param>
        /// <param name="Auto">The <see cref="bool"/>.</param>
        public void SetWebOpeningStiff(int openingIndex, LorvaraCellBeamCircularWebOpeningStiffType type,
                                              bool Auto = false)
        {
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            // Stiffeners are handled only on circular openings. Any other type returns silently,
            // with no event.
            if (Openings[openingIndex].Type != LorvaraWebOpeningType.Circular)
            {
                return;
            }

            GetWebOpeningStiff(openingIndex, out LorvaraCellBeamCircularWebOpeningStiffType old);
            // The method skips only when both the stiffener type and the auto flag already match.
            // A change to Auto alone still runs Update and raises the event, with equal old and
            // new stiffener values.
            if ((old == type) && (Auto == Openings[openingIndex].IsAutoInfil()))
            {
                return;
            }

            object oldVal = old;
            object newVal = type;
            LorvaraCellBeamCircularWebOpening circularOpening =
                (LorvaraCellBeamCircularWebOpening)Openings[openingIndex];
            // The auto flag is written before the type is handled, so it is stored even if a later
            // branch throws.
            circularOpening.AutoInfilStiff = Auto;
            // Ring and infill are kept exclusive: choosing Ring drops the infill, choosing an
            // infill type drops the ring, and None drops both.
            if (type == LorvaraCellBeamCircularWebOpeningStiffType.None
                || type == LorvaraCellBeamCircularWebOpeningStiffType.Ring)
            {
                // A ring is created only when none exists, so an existing ring keeps its own
                // objects. Asking for Ring when one is already present changes nothing here.
                if (!circularOpening.HasRingStiff() &&
                    type == LorvaraCellBeamCircularWebOpeningStiffType.Ring)
                {
                    circularOpening.InfilStiff = null;
                    circularOpening.RingStiff = new LorvaraCellBeamRingStiff();
                }
                else if ((circularOpening.HasRingStiff() || circularOpening.HasInfillStiff()) &&
                         (type == LorvaraCellBeamCircularWebOpeningStiffType.None))
                {
                    circularOpening.InfilStiff = null;
                    circularOpening.RingStiff = null;
                }
            }
            else
            {
                // An existing infill object is reused and only its InfilType changes. A stiffener
                // type not listed below throws NotSupportedException after the ring has already
                // been cleared.
                circularOpening.RingStiff = null;
                if (!circularOpening.HasInfillStiff())
                {
                    circularOpening.InfilStiff = new LorvaraCellBeamInfilStiff();
                }
                if (type == LorvaraCellBeamCircularWebOpeningStiffType.InfillRigid1)
                {
                    circularOpening.InfilStiff.InfilType = LorvaraCellBeamWebOpeningInfilType.InfillRigid1;
                }
                else if (type == LorvaraCellBeamCircularWebOpeningStiffType.InfillRigid3)
                {
                    circularOpening.InfilStiff.InfilType = LorvaraCellBeamWebOpeningInfilType.InfillRigid3;
                }
                else if (type == LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid2)
                {
                    circularOpening.InfilStiff.InfilType = LorvaraCellBeamWebOpeningInfilType.InfillNonRigid2;
                }
                else if (type == LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid4)
                {
                    circularOpening.InfilStiff.InfilType = LorvaraCellBeamWebOpeningInfilType.InfillNonRigid4;
                }
                else if (type == LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid3)
                {
                    circularOpening.InfilStiff.InfilType = LorvaraCellBeamWebOpeningInfilType.InfillNonRigid3;
                }
                else
                {
                    throw new NotSupportedException();
                }
            }

            // The event records the index with the old and new stiffener type. Update then runs
            // and passes the profile's infill and ring data into each circular opening.
            LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(),
                __WebOpeningStiff, new object[] { openingIndex, oldVal }, new object[] { openingIndex, newVal });
            Update();
            OnChanged(this, e);
        }

        /// <summary>
        /// The GetWebOpeningStiff.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <param name="type">The <see cref="LorvaraCellBeamCircularWebOpeningStiffType"/>.</param>
        public void GetWebOpeningStiff(int openingIndex, out LorvaraCellBeamCircularWebOpeningStiffType type)
        {
            type = LorvaraCellBeamCircularWebOpeningStiffType.None;

            // An empty list reports None for any index instead of throwing, which lets
            // GetLeftEndWebPostWidth work on a profile with no openings.
            if (Openings.Count == 0)
            {
                return;
            }

            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            if (Openings[openingIndex].Type != LorvaraWebOpeningType.Circular)
            {
                type = LorvaraCellBeamCircularWebOpeningStiffType.None;
                return;
            }

            LorvaraCellBeamCircularWebOpening circularOpening =
                (LorvaraCellBeamCircularWebOpening)Openings[openingIndex];
            // Having both a ring and an infill is treated as an invalid state and throws, with the
            // opening index in the message.
            if (circularOpening.HasRingStiff() && circularOpening.HasInfillStiff())
            {
                throw new NotSupportedException(
                    "Opening No." + openingIndex + " can't have both ring and infill stiff at the same time.");
            }

            type = LorvaraCellBeamCircularWebOpeningStiffType.None;
            // Infill is checked first and mapped from its InfilType. An InfilType outside the five
            // listed leaves None.
            if (circularOpening.HasInfillStiff())
            {
                if (circularOpening.InfilStiff.InfilType == LorvaraCellBeamWebOpeningInfilType.InfillRigid1)
                {
                    type = LorvaraCellBeamCircularWebOpeningStiffType.InfillRigid1;
                }
                else if (circularOpening.InfilStiff.InfilType == LorvaraCellBeamWebOpeningInfilType.InfillRigid3)
                {
                    type = LorvaraCellBeamCircularWebOpeningStiffType.InfillRigid3;
                }
                else if (circularOpening.InfilStiff.InfilType == LorvaraCellBeamWebOpeningInfilType.InfillNonRigid2)
                {
                    type = LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid2;
                }
                else if (circularOpening.InfilStiff.InfilType == LorvaraCellBeamWebOpeningInfilType.InfillNonRigid4)
                {
                    type = LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid4;
                }
                else if (circularOpening.InfilStiff.InfilType == LorvaraCellBeamWebOpeningInfilType.InfillNonRigid3)
                {
                    type = LorvaraCellBeamCircularWebOpeningStiffType.InfillNonRigid3;
                }
            }
            else if (circularOpening.HasRingStiff())
            {
                type = LorvaraCellBeamCircularWebOpeningStiffType.Ring;
            }
        }

        /// <summary>
        /// The GetWebOpeningType.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <param name="type">The <see cref="LorvaraWebOpeningType"/>.</param>
        public void GetWebOpeningType(int openingIndex, out LorvaraWebOpeningType type)
        {
            // Circular is returned for an empty list before the index check, so index 0 on an
            // empty profile does not throw.
            type = LorvaraWebOpeningType.Circular;

            if (Openings.Count == 0)
            {
                return;
            }

            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            type = Openings[openingIndex].Type;
        }

        /// <summary>
        /// The IsAutoInfil.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="bool"/>.</returns>
        public bool IsAutoInfil(int openingIndex)
        {
            // An empty list gives false for any index, without the range check.
            if (Openings.Count == 0)
            {
                return false;
            }

            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            return Openings[openingIndex].IsAutoInfil();
        }

        /// <summary>
        /// The GetWebOpeningFromLeftSupport.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetWebOpeningFromLeftSupport(int openingIndex)
        {
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            // This is the stored position; for elongated openings, Update sets it to the middle of
            // the cells rather than the first cell's centre.
            return Openings[openingIndex].DistanceFromLeft;
        }

        /// <summary>
        /// The GetWebOpeningDiameter.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="double"/>.</returns>
        public double GetWebOpeningDiameter(int openingIndex)
        {
            // The result starts at 0 and is filled only for circular and the two elongated types,
            // so a rectangular opening reports 0 even though Update gives it a diameter.
            double dia = 0;
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            if (Openings[openingIndex].Type == LorvaraWebOpeningType.Circular)
            {
                dia = Openings[openingIndex].Diameter;
            }
            if (Openings[openingIndex].Type == LorvaraWebOpeningType.Elongated3CellElongated)
            {
                dia = Openings[openingIndex].Diameter;
            }
            if (Openings[openingIndex].Type == LorvaraWebOpeningType.Elongated3CellToothed)
            {
                dia = Openings[openingIndex].Diameter;
            }
            return dia;
        }

        /// <summary>
        /// The GetMaxOpeningsPossible.
        /// </summary>
        /// <returns>The <see cref="int"/>.</returns>
        public int GetMaxOpeningsPossible()
        {
            // Update runs first so the count reflects current values, and it may add or remove
            // openings to meet the requested total. With CallUpdate false, Span 0 or less, or
            // Spacing 0 or less, the count is not recomputed, and the last value (0 at start) is
            // returned.
            Update();
            return m_MaxOpeningsPossible;
        }

        /// <summary>
        /// The GetHorizStiff.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <param name="topAppliedSides">The <see cref="int"/>.</param>
        /// <param name="btmAppliedSides">The <see cref="int"/>.</param>
        /// <param name="topPlate">The <see cref="string"/>.</param>
        /// <param name="btmPlate">The <see cref="string"/>.</param>
        public void GetHorizStiff(int openingIndex, out int topAppliedSides, out int btmAppliedSides,
                                         out string topPlate, out string btmPlate)
        {
            topAppliedSides = 0;
            btmAppliedSides = 0;
            topPlate = LorvaraCellBeamHorizStiffPlateDefault.None.ToString();
            btmPlate = LorvaraCellBeamHorizStiffPlateDefault.None.ToString();

            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            topAppliedSides = 0;
            btmAppliedSides = 0;
            topPlate = LorvaraCellBeamHorizStiffPlateDefault.None.ToString();
            btmPlate = LorvaraCellBeamHorizStiffPlateDefault.None.ToString();
            // Non-elongated openings, and elongated ones without a stiffener, return 0 sides and
            // the None plate name.
            if (Openings[openingIndex].Type != LorvaraWebOpeningType.Elongated3CellElongated &&
                Openings[openingIndex].Type != LorvaraWebOpeningType.Elongated3CellToothed)
            {
                return;
            }

            if (!Openings[openingIndex].HasHorizStiff())
            {
                return;
            }

            LorvaraCellBeamElongatedWebOpening elongatedWebOpening =
                (LorvaraCellBeamElongatedWebOpening)Openings[openingIndex];
            // The side counts are returned as stored, and the plates are returned through
            // ToString.
            topAppliedSides = elongatedWebOpening.HorizStiff.TopAppliedSides;
            btmAppliedSides = elongatedWebOpening.HorizStiff.BtmAppliedSides;
            topPlate = elongatedWebOpening.HorizStiff.TopPlate.ToString();
            btmPlate = elongatedWebOpening.HorizStiff.BtmPlate.ToString();
        }

        /// <summary>
        /// The SetHorizStiff.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <param name="topAppliedSides">The <see cref="int"/>.</param>
        /// <param name="btmAppliedSides">The <see cref="int"/>.</param>
        /// <param name="topPlate">The <see cref="string"/>.</param>
        /// <param name="btmPlate">The <see cref="string"/>.</param>
        public void SetHorizStiff(int openingIndex, int topAppliedSides, int btmAppliedSides, string topPlate,
                                         string btmPlate)
        {
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            // Side counts are checked before the opening type, so an out-of-range count throws
            // even for a circular opening. A valid call on a non-elongated opening returns
            // silently.
            if (topAppliedSides < 0 || topAppliedSides > 2 || btmAppliedSides < 0 || btmAppliedSides > 2)
            {
                throw new LorvaraCellBeamAppException(
                    "Applied sides can only either 0,1, or 2.");
            }

            if (Openings[openingIndex].Type != LorvaraWebOpeningType.Elongated3CellElongated &&
                Openings[openingIndex].Type != LorvaraWebOpeningType.Elongated3CellToothed)
            {
                return;
            }

            LorvaraCellBeamElongatedWebOpening elongatedWebOpening =
                (LorvaraCellBeamElongatedWebOpening)Openings[openingIndex];

            bool somethingChanged = false;
            LorvaraCellBeamHorizStiff changedHorizStiffCopy = null;
            // A missing stiffener is created first, and this counts as a change even if the
            // requested values then match its defaults.
            if (!elongatedWebOpening.HasHorizStiff())
            {
                elongatedWebOpening.HorizStiff = new LorvaraCellBeamHorizStiff();
                somethingChanged = true;
            }

            // The current values are copied into changedHorizStiffCopy before being overwritten,
            // so the event's old value is a snapshot. It stays null when the only change was
            // creating the stiffener.
            if (elongatedWebOpening.HorizStiff.TopAppliedSides != topAppliedSides ||
                 elongatedWebOpening.HorizStiff.BtmAppliedSides != btmAppliedSides ||
                 elongatedWebOpening.HorizStiff.TopPlate != topPlate ||
                 elongatedWebOpening.HorizStiff.BtmPlate != btmPlate)
            {
                changedHorizStiffCopy = new LorvaraCellBeamHorizStiff();
                changedHorizStiffCopy.TopAppliedSides = elongatedWebOpening.HorizStiff.TopAppliedSides;
                changedHorizStiffCopy.BtmAppliedSides = elongatedWebOpening.HorizStiff.BtmAppliedSides;
                changedHorizStiffCopy.TopPlate = elongatedWebOpening.HorizStiff.TopPlate;
                changedHorizStiffCopy.BtmPlate = elongatedWebOpening.HorizStiff.BtmPlate;
                // The strings go through explicit conversions to the plate type. A plate whose
                // IsNone is true forces its side count to 0, whatever was requested.
                elongatedWebOpening.HorizStiff.TopPlate = (LorvaraCellBeamHorizStiff.LorvaraCellBeamHorizStiffPlate)topPlate;
                elongatedWebOpening.HorizStiff.BtmPlate = (LorvaraCellBeamHorizStiff.LorvaraCellBeamHorizStiffPlate)btmPlate;
                elongatedWebOpening.HorizStiff.TopAppliedSides =
                    elongatedWebOpening.HorizStiff.TopPlate.IsNone ? 0 : topAppliedSides;
                elongatedWebOpening.HorizStiff.BtmAppliedSides =
                    elongatedWebOpening.HorizStiff.BtmPlate.IsNone ? 0 : btmAppliedSides;
                somethingChanged = true;
            }

            if (somethingChanged)
            {
                LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __HorizStiff,
                    new object[] { openingIndex, changedHorizStiffCopy },
                    new object[] { openingIndex, elongatedWebOpening.HorizStiff });
                // Update runs before the event, as in the other opening edits.
                Update();
                OnChanged(this, e);
            }
        }

        /// <summary>
        /// The RemoveHorizStiff.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        public void RemoveHorizStiff(int openingIndex)
        {
            if (OpeningIndexIsOutOfRange(openingIndex) != null)
            {
                throw OpeningIndexIsOutOfRange(openingIndex);
            }

            if (Openings[openingIndex].Type != LorvaraWebOpeningType.Elongated3CellElongated &&
                Openings[openingIndex].Type != LorvaraWebOpeningType.Elongated3CellToothed)
            {
                return;
            }

            LorvaraCellBeamElongatedWebOpening elongatedWebOpening =
                (LorvaraCellBeamElongatedWebOpening)Openings[openingIndex];
            // Only an existing stiffener triggers the event. Its object goes in the old-value
            // args, and the new value is null.
            if (elongatedWebOpening.HasHorizStiff())
            {
                LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), __RemoveHorizStiff,
                    new object[] { openingIndex, elongatedWebOpening.HorizStiff }, null);
                elongatedWebOpening.HorizStiff = null;
                Update();
                OnChanged(this, e);
            }
        }

        /// <summary>
        /// The UpdateTeeSectionMaxDepths for both top and bot.
        /// </summary>
        /// <param name="useV7TeeDepthLimit">The <see cref="bool"/>.</param>
        public void UpdateTeeSectionMaxDepths(bool useV7TeeDepthLimit)
        {
            UpdateTeeSectionMaxDepths(useV7TeeDepthLimit, LorvaraCellBeamSectionPart.Both);
        }

        /// <summary>
        /// The UpdateTeeSectionMaxDepths.
        /// </summary>
        /// <param name="useV7TeeDepthLimit">The <see cref="bool"/>.</param>
        /// <param name="part">The <see cref="LorvaraCellBeamSectionPart"/>.</param>
        public void UpdateTeeSectionMaxDepths(bool useV7TeeDepthLimit, LorvaraCellBeamSectionPart part)
        {
            double topDepth = 0;
            double botDepth = 0;
            // Both maxima are computed from the current sections, diameter and spacing even when
            // only one part is written. The computation throws if the diameter or spacing is 0.
            GetTeeSectionMaxDepths(useV7TeeDepthLimit, ref topDepth, ref botDepth);
            if (part == LorvaraCellBeamSectionPart.Both || part == LorvaraCellBeamSectionPart.Top)
            {
                // Both ends get the same value, so the affected tee becomes parallel. Each
                // assignment goes through its property setter, with its own Update and event.
                TopTeeLeftDepth = topDepth;
                TopTeeRightDepth = topDepth;
            }
            if (part == LorvaraCellBeamSectionPart.Both || part == LorvaraCellBeamSectionPart.Bottom)
            {
                BotTeeLeftDepth = botDepth;
                BotTeeRightDepth = botDepth;
            }
        }

        /// <summary>
        /// The GetTeeSectionMaxDepths.
        /// </summary>
        /// <param name="useStandardCutDepth">The <see cref="bool"/>.</param>
        /// <param name="h1T">The <see cref="double"/>.</param>
        /// <param name="h1B">The <see cref="double"/>.</param>
        public void GetTeeSectionMaxDepths(bool useStandardCutDepth, ref double h1T, ref double h1B)
        {
            LorvaraCellBeamUCrossSec topSection = (LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection;
            LorvaraCellBeamUCrossSec botSection = (LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection;
            // Both sides are cast to LorvaraCellBeamUCrossSec and handed to the private overload,
            // which reads only their DepthOfSection.
            GetTeeSectionMaxDepths(useStandardCutDepth, topSection, botSection, ref h1T, ref h1B);
        }

        /// <summary>
        /// The SetMaxWebOpeningNo.
        /// </summary>
        public void SetMaxWebOpeningNo()
        {
            // Zeroing the request first makes sure the setter sees a change. The setter then runs
            // Update with int.MaxValue as the request, and the event records 0 as the old value.
            m_OpeningTotalNumber = 0;
            WebOpeningTotalNumber = int.MaxValue;
            // Update clamps the actual count to m_MaxOpeningsPossible, and that count is stored
            // back as the request, so later Updates keep it. Example: 10 possible gives a request
            // of 10. If Update's guards fail, under uniform spacing the actual count stays
            // int.MaxValue.
            m_OpeningTotalNumber = ActualWebOpeningTotalNumber;
        }

        /// <summary>
        /// The ResetLengthToDepth.
        /// </summary>
        public void ResetLengthToDepth()
        {
            foreach (LorvaraCellBeamWebOpeningBase op in Openings)
            {
                int extraCells = 0;
                if (op.Type == LorvaraWebOpeningType.Elongated3CellElongated)
                    extraCells = 1;
                if (op.Type == LorvaraWebOpeningType.Elongated3CellToothed)
                    extraCells = 2;
                // The length is the profile Diameter plus one spacing per extra cell: 400, 1000
                // and 1600 for circular, two-cell and three-cell with d 400 and s 600. Rectangular
                // counts as no extra cell, and no Update runs and no event is raised.
                double length = Diameter + (Spacing * extraCells);
                op.Length = length;
            }
        }

        /// <summary>
        /// The Update.
        /// </summary>
        protected virtual void Update()
        {
            // With CallUpdate false nothing happens, not even clearing the cached length.
            if (!CallUpdate)
                return;
            double pitch = Spacing;
            double openingDiameter = Diameter;
            // Without uniform spacing, the pitch is the gap between the last two openings when
            // there are more than two, and the diameter is the last opening's when there is more
            // than one. Otherwise both fall back to Spacing and Diameter. Example: the last two
            // openings at 5100 and 5700 give a pitch of 600.
            if (!UniformSpacing)
            {
                pitch = (Openings.Count > 2) ? Openings[Openings.Count - 1].DistanceFromLeft - Openings[Openings.Count - 2].DistanceFromLeft : Spacing;
                openingDiameter = Openings.Count > 1 ? Openings[Openings.Count - 1].Diameter : Diameter;
            }
            // The cache is cleared before the Span check, so Length recomputes on its next read.
            m_Length = NOTCALCULATEDLENGTH;
            if (Span <= 0)
                return;
            if (Spacing > 0)
            {
                double length = Length;
                // This counts pitches from the first opening's offset to one radius short of the
                // end, rounded up. Example: length 6000, offset 300, diameter 400 and pitch 600
                // give ceil(5500 / 600) = ceil(9.17) = 10.
                m_MaxOpeningsPossible = (int)Math.Ceiling((length - FirstWebOpeningDistanceToLeftSupport - (openingDiameter / 2)) / pitch);

                // Elongated openings fill extra cells, so one is taken off for each two-cell
                // opening and two for each three-cell one. With one of each, the example drops
                // from 10 to 7.
                for (int index = 0; index < Openings.Count; index++)
                {
                    if (Openings[index].Type == LorvaraWebOpeningType.Elongated3CellElongated)
                        m_MaxOpeningsPossible -= 1;
                    if (Openings[index].Type == LorvaraWebOpeningType.Elongated3CellToothed)
                        m_MaxOpeningsPossible -= 2;
                }
            }
            // There is no layout without a positive spacing, diameter and requested count. The
            // initial request of -1 stops here, so openings appear only after
            // WebOpeningTotalNumber is set.
            if (Spacing <= 0 || Diameter <= 0 || m_OpeningTotalNumber <= 0)
                return;
            // Lets do the math to calculate locations
            m_ActualOpeningTotalNumber = Math.Min(m_MaxOpeningsPossible, m_OpeningTotalNumber);

            // The list is grown or shrunk at the end to match the actual count. New openings are
            // circular, and removal takes the last openings whatever their type. Example: an
            // actual count of 10 with 7 present appends 3.
            int dOpenings = m_ActualOpeningTotalNumber - Openings.Count;
            for (int opIndex = 0; opIndex < Math.Abs(dOpenings); opIndex++)
            {
                if (dOpenings > 0)
                {
                    LorvaraCellBeamCircularWebOpening circularWebOpening = new LorvaraCellBeamCircularWebOpening();
                    Openings.Add(circularWebOpening);
                }
                else
                {
                    Openings.RemoveAt(Openings.Count - 1);
                }
            }

            // Positions are laid left to right, each from the previous opening's stored position,
            // so the type of an earlier opening shifts everything after it.
            for (int opLocIndex = 0; opLocIndex < Openings.Count; opLocIndex++)
            {
                double currentOpDisFromLeft = 0;
                if (opLocIndex == 0)
                {
                    currentOpDisFromLeft = FirstWebOpeningDistanceToLeftSupport;
                }
                else
                {
                    // After a circle or rectangle, the next cell is one pitch on. After a two-cell
                    // opening, stored at its middle, it is one and a half pitches on. After a
                    // three-cell opening, stored at its middle cell, it is two pitches on.
                    if (Openings[opLocIndex - 1].Type == LorvaraWebOpeningType.Circular ||
                        Openings[opLocIndex - 1].Type == LorvaraWebOpeningType.Rectangular)
                    {
                        currentOpDisFromLeft = Openings[opLocIndex - 1].DistanceFromLeft + pitch;
                    }
                    else if (Openings[opLocIndex - 1].Type == LorvaraWebOpeningType.Elongated3CellElongated)
                    {
                        currentOpDisFromLeft = Openings[opLocIndex - 1].DistanceFromLeft + pitch + (pitch / 2);
                    }
                    else if (Openings[opLocIndex - 1].Type == LorvaraWebOpeningType.Elongated3CellToothed)
                    {
                        currentOpDisFromLeft = Openings[opLocIndex - 1].DistanceFromLeft + (2 * pitch);
                    }
                }

                // A circular opening takes its position, diameter and the profile's infill and
                // ring data in a single UpdateData call.
                if (Openings[opLocIndex].Type == LorvaraWebOpeningType.Circular)
                {
                    // Don't need to check later for ring stiffness because this data
                    // is copied from previous openings to the new ones as it generates them.
                    ((LorvaraCellBeamCircularWebOpening)Openings[opLocIndex]).UpdateData(currentOpDisFromLeft,
                                                openingDiameter, InfilStiffThk, InfilStiffGrade,
                                                RingStiffWidth, RingStiffThk, RingStiffGrade);
                }
                else if (Openings[opLocIndex].Type == LorvaraWebOpeningType.Rectangular)
                {
                    // Rectangular openings are laid out square: their length equals the diameter.
                    Openings[opLocIndex].Diameter = openingDiameter;
                    Openings[opLocIndex].Length = openingDiameter;
                    Openings[opLocIndex].DistanceFromLeft = currentOpDisFromLeft;
                }
                else if (Openings[opLocIndex].Type == LorvaraWebOpeningType.Elongated3CellElongated)
                {
                    // A two-cell opening is stored at the midpoint of its two cells and spans one
                    // pitch plus one diameter. Trace with offset 300, pitch 600 and d 400, where
                    // the second opening is two-cell: its first cell is at 900, it is stored at
                    // 1200 with length 1000, and the next opening lands at 1200 + 600 + 300 =
                    // 2100.
                    currentOpDisFromLeft += (pitch) / 2;
                    Openings[opLocIndex].DistanceFromLeft = currentOpDisFromLeft;
                    Openings[opLocIndex].Diameter = openingDiameter;
                    Openings[opLocIndex].Length = pitch + openingDiameter;
                }
                else if (Openings[opLocIndex].Type == LorvaraWebOpeningType.Elongated3CellToothed)
                {
                    // A three-cell opening is stored at its middle cell, one pitch past its first
                    // cell, and spans two pitches plus a diameter. Example: first cell at 900,
                    // stored at 1500, length 1600.
                    currentOpDisFromLeft += (pitch);
                    Openings[opLocIndex].DistanceFromLeft = currentOpDisFromLeft;
                    Openings[opLocIndex].Diameter = openingDiameter;
                    Openings[opLocIndex].Length = (2 * pitch) + openingDiameter;
                }
                else
                {
                    // Any other opening type stops the layout with NotSupportedException, leaving
                    // the earlier openings already updated.
                    throw new NotSupportedException();
                }
            }
        }
        /// <summary>For group 3 openings</summary>
        /// <param name="type"></param>
        /// <param name="dia"></param>
        /// <param name="location"></param>
        public void AddOpening(LorvaraWebOpeningType type, double dia, double location)
        {
            // A circular opening is appended at the given location and diameter without Update or
            // an event. Positions stay as given until something calls Update, and Openings is not
            // re-sorted.
            LorvaraCellBeamCircularWebOpening anew = new LorvaraCellBeamCircularWebOpening();
            anew.DistanceFromLeft = location;
            anew.Diameter = dia;
            Openings.Add(anew);
        }

        /// <summary>
        /// The CalcWebOpeningCoordinates.
        /// </summary>
        /// <param name="disFromLeft">The <see cref="double"/>.</param>
        /// <param name="x">The <see cref="double"/>.</param>
        /// <param name="y">The <see cref="double"/>.</param>
        /// <param name="z">The <see cref="double"/>.</param>
        /// <param name="theta">The <see cref="double"/>.</param>
        /// <param name="thetaT">The <see cref="double"/>.</param>
        /// <param name="thetaB">The <see cref="double"/>.</param>
        public virtual void CalcWebOpeningCoordinates(double disFromLeft, ref double x, ref double y, ref double z,
                                                             ref double theta, ref double thetaT, ref double thetaB)
            => throw new NotSupportedException();

        /// <summary>
        /// The CalcMiscData2.
        /// </summary>
        /// <param name="disFromLeft">The <see cref="double"/>.</param>
        /// <param name="theta">The <see cref="double"/>.</param>
        /// <param name="thetaT">The <see cref="double"/>.</param>
        /// <param name="thetaB">The <see cref="double"/>.</param>
        /// <param name="xi_p">The <see cref="double"/>.</param>
        /// <param name="yi">The <see cref="double"/>.</param>
        public virtual void CalcMiscData2(double[] disFromLeft, ref double[] theta, ref double[] thetaT, ref double[] thetaB,
                                                 ref double[] xi_p, ref double[] yi)
            => throw new NotSupportedException();

        /// <summary>
        /// The CalcMiscData.
        /// </summary>
        /// <param name="theta">The <see cref="double"/>.</param>
        /// <param name="thetaT">The <see cref="double"/>.</param>
        /// <param name="thetaB">The <see cref="double"/>.</param>
        /// <param name="xi_p">The <see cref="double"/>.</param>
        /// <param name="yi">The <see cref="double"/>.</param>
        public virtual void CalcMiscData(ref double[] theta, ref double[] thetaT, ref double[] thetaB, ref double[] xi_p,
                                                ref double[] yi)
            => throw new NotSupportedException();

        /// <summary>
        /// The GetRelatedChilderen.
        /// </summary>
        /// <returns>The <see cref="List{ILorvaraObjectBase}"/>.</returns>
        protected override List<ILorvaraObjectBase> GetRelatedChilderen() =>
            new List<ILorvaraObjectBase>
            {
                m_UnderlyingObject.TopSide.CorssSection,
                m_UnderlyingObject.BotSide.CorssSection
            };

        /// <summary>
        /// The CalcMassAndSurface.
        /// </summary>
        /// <param name="steelDensity">The <see cref="double"/>.</param>
        /// <param name="mass">The <see cref="double"/>.</param>
        /// <param name="Am_surf">The <see cref="double"/>.</param>
        /// <param name="A_surf">The <see cref="double"/>.</param>
        protected override void CalcMassAndSurface(double steelDensity,
                                                          out double mass, out double Am_surf, out double A_surf)
        {
            // Mass and surface come from three running totals. sectionAreaSum samples the solid
            // cross-section area at each location. holeVolume collects volume removed by openings
            // and added back by stiffeners. A_surf collects exposed surface.
            double sectionAreaSum = 0;
            double holeVolume = 0;
            double topflangeWidth = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).WidthOfSection;
            double topflangeThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfFlange;
            double topradius = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).Radius;
            double topwebThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection).ThicknessOfWeb;
            double botflangeWidth = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).WidthOfSection;
            double botflangeThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfFlange;
            double botradius = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).Radius;
            double botwebThk = ((LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection).ThicknessOfWeb;
            double topleftdepth = m_UnderlyingObject.TopSide.LeftDepth;
            double botleftdepth = m_UnderlyingObject.BotSide.LeftDepth;
            double toprightdepth = m_UnderlyingObject.TopSide.RightDepth;
            double botrightdepth = m_UnderlyingObject.BotSide.RightDepth;

            double flangeArea1 = (topflangeWidth) * (topflangeThk);
            double flangeArea2 = (botflangeWidth) * (botflangeThk);
            // Each tee's root fillet area scales with the square of its radius by a fixed factor.
            double corner1Area = (Math.Pow(topradius, 2)) * .42920367320510343872415738284039;
            double corner2Area = (Math.Pow(botradius, 2)) * .42920367320510343872415738284039;

            // This is the combined section's perimeter at the left end. For each tee it takes
            // twice the flange width less the radius and web overlaps, both web faces down to the
            // radius, and the fillet arcs. length2 is the same perimeter at the right end.
            double length = (2 * topflangeWidth) - ((2 * topradius) + topwebThk) + (2 * ((topleftdepth) - topradius))
                            + (Math.PI * topradius) + (2 * botflangeWidth) - ((2 * botradius) + botwebThk)
                            + (2 * ((botleftdepth) - botradius)) + (Math.PI * botradius);

            double length2 = (2 * topflangeWidth) - ((2 * topradius) + topwebThk) + (2 * ((toprightdepth) - topradius))
                             + (Math.PI * topradius) + (2 * botflangeWidth) - ((2 * botradius) + botwebThk)
                             + (2 * ((botrightdepth) - botradius)) + (Math.PI * botradius);

            // The base surface is the mean of the two end perimeters times Length, which treats
            // the taper as linear. Example: perimeters 2000 and 1800 over 6000 give 11,400,000
            // square units before the openings are counted.
            A_surf = ((length + length2) / 2) * Length;
            // There is one sample per location from GetCrossSectionLocations: both ends plus each
            // opening. With no openings, that call throws.
            int locCount = Openings.Count + 2;
            double[] locations = GetCrossSectionLocations();
            for (int locIndex = 0; locIndex < locCount; locIndex++)
            {
                // The ends get a null opening, and only interior locations index Openings, at
                // locIndex - 1.
                LorvaraCellBeamWebOpeningBase opening = null;
                if (locIndex != 0 && locIndex != locCount - 1)
                {
                    opening = Openings[locIndex - 1];
                }
                // Depths at each location come from linear interpolation along Length. Example:
                // left 300, right 200 and location 3000 on 6000 give 300 - 3000 × 100 / 6000 =
                // 250.
                double lftTopD = GetTopDepthAt(locations[locIndex]);
                double lftBotD = GetBotDepthAt(locations[locIndex]);
                // The web strip runs from below the flange to the tee depth, and the fillets use
                // the fixed corner areas. The area at an opening location is taken as if the web
                // were solid.
                double webRingArea = (topwebThk) * (lftTopD - topflangeThk);
                double botwebRingArea = (botwebThk) * (lftBotD - botflangeThk);

                sectionAreaSum += flangeArea1 + webRingArea + corner1Area;
                sectionAreaSum += flangeArea2 + botwebRingArea + corner2Area;

                if (locIndex != 0 && locIndex != locCount - 1)
                {
                    if (opening.Type == LorvaraWebOpeningType.Circular)
                    {
                        LorvaraCellBeamCircularWebOpening circularWebOpening =
                            (LorvaraCellBeamCircularWebOpening)opening;
                        double dia = circularWebOpening.Diameter;
                        // A circular hole removes its disc area times the mean web thickness. It
                        // takes both disc faces off the surface and adds the bore surface.
                        // Example: d 400 with webs 9 and 10 gives -π × 400² / 4 × 9.5, about
                        // -1,193,805.
                        holeVolume += -Math.PI * Math.Pow(dia, 2) / 4 * ((topwebThk + botwebThk) / 2);
                        A_surf +=
                            -(2 * Math.PI * Math.Pow(dia, 2) / 4) +
                            ((Math.PI * dia / 2) * (topwebThk + botwebThk));

                        // Infill gives volume back: InfillRigid1 restores a full disc of plate
                        // thickness, and any other infill type restores half that. The surface
                        // terms follow the same split.
                        if (circularWebOpening.HasInfillStiff())
                        {
                            if (circularWebOpening.InfilStiff.InfilType ==
                                LorvaraCellBeamWebOpeningInfilType.InfillRigid1)
                            {
                                holeVolume += Math.PI * Math.Pow(dia, 2) / 4 *
                                        (circularWebOpening.InfilStiff.Thickness);
                                A_surf += 2 * (Math.PI * Math.Pow(dia, 2) / 4) -
                                                    ((Math.PI * dia) * (
                                                        circularWebOpening.InfilStiff.Thickness));
                            }
                            else
                            {
                                holeVolume += Math.PI * Math.Pow(dia, 2) / 4 *
                                        ((circularWebOpening.InfilStiff.Thickness) / 2);
                                A_surf +=
                                    (Math.PI * Math.Pow(dia, 2) / 4) +
                                    (dia * (circularWebOpening.InfilStiff.Thickness)) - (Math.PI * dia / 2) * (
                                        circularWebOpening.InfilStiff.Thickness);
                            }
                        }

                        if (circularWebOpening.HasRingStiff())
                        {
                            // A ring stiffener adds 2π·d times its thickness and width to the
                            // volume, with matching surface terms for its faces, less the web
                            // thickness around the bore.
                            holeVolume += (2 * Math.PI * dia) * circularWebOpening.RingStiff.Thickness *
                                            circularWebOpening.RingStiff.Width;
                            A_surf +=
                                ((2 * Math.PI * dia) - (2 * Math.PI * circularWebOpening.RingStiff.Thickness)) *
                                (circularWebOpening.RingStiff.Width) +
                                (Math.PI * dia * ((2 * circularWebOpening.RingStiff.Thickness) -
                                                  ((topwebThk + botwebThk) / 2)));
                        }
                    }
                    else if (opening.Type == LorvaraWebOpeningType.Rectangular)
                    {
                        double dia = opening.Diameter;
                        double length1 = opening.Length;
                        // A rectangular hole removes length × diameter times the mean web
                        // thickness. Its faces come off the surface and its edges go on.
                        holeVolume += -(length1 * dia) * ((topwebThk + botwebThk) / 2);
                        A_surf += -(2 * (length1 * dia)) + ((dia + length1) * (topwebThk + botwebThk));
                    }
                    else if (opening.Type == LorvaraWebOpeningType.Elongated3CellElongated ||
                             opening.Type == LorvaraWebOpeningType.Elongated3CellToothed)
                    {
                        double dia = opening.Diameter;
                        // A two-cell opening adds one spacing of straight web between its end
                        // circles, and a three-cell opening two. The hole is that rectangle plus
                        // one full circle. Example: d 400, s 600, two-cell: 600 × 400 + 125,664 =
                        // 365,664 square units.
                        double diffFromOpCentreToOpCentre = (opening.Type == LorvaraWebOpeningType.Elongated3CellElongated) ? Spacing : Spacing * 2.0;

                        // Web Area
                        holeVolume += -(diffFromOpCentreToOpCentre * dia + Math.PI * Math.Pow(dia, 2) / 4) * ((topwebThk + botwebThk) / 2);
                        A_surf += -(2 * (Math.PI * Math.Pow(dia, 2) / 4 + (diffFromOpCentreToOpCentre * dia))) +
                                              ((Math.PI * dia / 2 + diffFromOpCentreToOpCentre) * (topwebThk + botwebThk));

                        // Horizontal stiffeners
                        LorvaraCellBeamElongatedWebOpening elongatedWebOpening = (LorvaraCellBeamElongatedWebOpening)opening;
                        if (elongatedWebOpening.HasHorizStiff())
                        {
                            // The plate run is two spacings plus the cell offset less one
                            // diameter: 2 × 600 + 600 - 400 = 1400 for two-cell, and 2000 for
                            // three-cell. Volume and surface scale with the applied side counts,
                            // from 0 to 2.
                            double distEndOfTopPlate = ((2 * Spacing) + diffFromOpCentreToOpCentre - dia);
                            int topAppliedSides = elongatedWebOpening.HorizStiff.TopAppliedSides;
                            int btmAppliedSides = elongatedWebOpening.HorizStiff.BtmAppliedSides;

                            double topPlateThk = elongatedWebOpening.HorizStiff.TopPlate.Thk;
                            double btmPlateThk = elongatedWebOpening.HorizStiff.BtmPlate.Thk;
                            double topPlateWidth = elongatedWebOpening.HorizStiff.TopPlate.Width;
                            double btmPlateWidth = elongatedWebOpening.HorizStiff.BtmPlate.Width;

                            // Volumes
                            holeVolume += (topPlateWidth * topPlateThk) * topAppliedSides * (distEndOfTopPlate);
                            holeVolume += (btmPlateWidth * btmPlateThk) * btmAppliedSides * (distEndOfTopPlate);

                            A_surf += ((distEndOfTopPlate * topPlateWidth) + (topPlateThk * topPlateWidth)) * topAppliedSides * 2;
                            A_surf += ((distEndOfTopPlate * btmPlateWidth) + (btmPlateThk * btmPlateWidth)) * btmAppliedSides * 2;
                        }
                    }
                    else
                    {
                        throw new NotSupportedException();
                    }
                }
            }

            A_surf = A_surf / (1000 * 1000); // in m^2
            // Am_surf is the square metre surface divided by Length in thousands, giving surface
            // per metre. Example: 11.4 / 6 = 1.9.
            Am_surf = A_surf / (Length / 1000); // in m^2/m
            // The solid area is averaged over all sampled locations, and the hole volume is spread
            // per unit of Span rather than Length. The two are summed before the density and 1000
            // × 1000 factors, so holes lower the mass and stiffeners raise it.
            double crossSectionalAvgArea = sectionAreaSum / locCount;
            double holeVolumePerLength = holeVolume / Span;
            mass = (steelDensity * (crossSectionalAvgArea + holeVolumePerLength)) / (1000 * 1000); // in kilo
        }

        /// <summary>
        /// The UpdateSecData.
        /// </summary>
        /// <param name="cuttingType">The <see cref="LorvaraCellBeamProfileCuttingType"/>.</param>
        /// <param name="topflangeWidth">The <see cref="double"/>.</param>
        /// <param name="topflangeThk">The <see cref="double"/>.</param>
        /// <param name="topwebThk">The <see cref="double"/>.</param>
        /// <param name="topradius">The <see cref="double"/>.</param>
        /// <param name="topSecShape">The <see cref="LorvaraCrossSectionType"/>.</param>
        /// <param name="topSecTableIndex">The <see cref="int"/>.</param>
        /// <param name="botflangeWidth">The <see cref="double"/>.</param>
        /// <param name="botflangeThk">The <see cref="double"/>.</param>
        /// <param name="botwebThk">The <see cref="double"/>.</param>
        /// <param name="botradius">The <see cref="double"/>.</param>
        /// <param name="botSecShape">The <see cref="LorvaraCrossSectionType"/>.</param>
        /// <param name="botSecTableIndex">The <see cref="int"/>.</param>
        private void UpdateSecData(LorvaraCellBeamProfileCuttingType cuttingType, double topflangeWidth,
                                          double topflangeThk,
                                          double topwebThk, double topradius, LorvaraCrossSectionType topSecShape,
                                          int topSecTableIndex,
                                          double botflangeWidth, double botflangeThk, double botwebThk,
                                          double botradius,
                                          LorvaraCrossSectionType botSecShape, int botSecTableIndex)
        {
            // The existing section objects are changed in place, so anything holding them sees the
            // new values.
            LorvaraCellBeamUCrossSec topSection = (LorvaraCellBeamUCrossSec)m_UnderlyingObject.TopSide.CorssSection;
            LorvaraCellBeamUCrossSec botSection = (LorvaraCellBeamUCrossSec)m_UnderlyingObject.BotSide.CorssSection;
            bool somethingChanged = false;
            // Any difference in cutting type, dimension, shape or table index counts as a change.
            // An identical call returns with no Update and no InfilStiffThk change.
            if (CuttingType != cuttingType || topSection.WidthOfSection != topflangeWidth ||
                topSection.WidthOfSection != topflangeWidth ||
                topSection.ThicknessOfFlange != topflangeThk || topSection.ThicknessOfWeb != topwebThk ||
                topSection.Radius != topradius || topSection.SectionType != topSecShape ||
                topSection.TableIndex != topSecTableIndex || botSection.WidthOfSection != botflangeWidth ||
                botSection.ThicknessOfFlange != botflangeThk || botSection.ThicknessOfWeb != botwebThk ||
                botSection.Radius != botradius || botSection.SectionType != botSecShape ||
                botSection.TableIndex != botSecTableIndex)
            {
                somethingChanged = true;
            }

            if (!somethingChanged)
            {
                return;
            }

            topSection.WidthOfSection = topflangeWidth;
            topSection.ThicknessOfFlange = topflangeThk;
            topSection.ThicknessOfWeb = topwebThk;
            topSection.Radius = topradius;
            topSection.SectionType = topSecShape;
            topSection.TableIndex = topSecTableIndex;
            // After the dimensions are written, the table entry supplies the depth and name. When
            // the lookup returns null, the name is emptied and DepthOfSection keeps its old value.
            LorvaraCellBeamUCrossSecResourceData secData =
                LorvaraCellBeamCrossSectionResourceManager.GetSection(topSecShape, topSecTableIndex);
            if (secData != null)
            {
                topSection.DepthOfSection = secData.DepthOfSection;
                topSection.Name = secData.Name;
            }
            else
            {
                topSection.Name = "";
            }
            botSection.WidthOfSection = botflangeWidth;
            botSection.ThicknessOfFlange = botflangeThk;
            botSection.ThicknessOfWeb = botwebThk;
            botSection.Radius = botradius;
            botSection.SectionType = botSecShape;
            botSection.TableIndex = botSecTableIndex;
            // The bottom section follows the same rule: depth and name from the table, or an empty
            // name with the depth left unchanged.
            secData = LorvaraCellBeamCrossSectionResourceManager.GetSection(botSecShape, botSecTableIndex);
            if (secData != null)
            {
                botSection.DepthOfSection = secData.DepthOfSection;
                botSection.Name = secData.Name;
            }
            else
            {
                botSection.Name = "";
            }
            // Update runs once for the new sections, and no event is raised for the section change
            // itself. InfilStiffThk is then reset from the two web thicknesses; that setter runs
            // Update again and raises its own event only if the default differs.
            Update();
            InfilStiffThk =
                LorvaraDefaultModelDataProvider.getInfil_Thk(GetTopSecWebThk(),
                                                              GetBotSecWebThk());
        }

        /// <summary>
        /// The OpeningIndexIsOutOfRange.
        /// </summary>
        /// <param name="openingIndex">The <see cref="int"/>.</param>
        /// <returns>The <see cref="LorvaraCellBeamAppException"/>, or null when the index is valid.</returns>
        private LorvaraCellBeamAppException OpeningIndexIsOutOfRange(int openingIndex)
        {
            // The exception is returned, not thrown. A null Openings list or an index past the
            // last opening produces one; anything else gives null.
            if (Openings == null || openingIndex > Openings.Count - 1)
            {
                return new LorvaraCellBeamAppException("Opening index is out of range");
            }
            return null;
        }

        /// <summary>
        /// The GetTeeSectionMaxDepths for the given sections.
        /// </summary>
        /// <param name="useStandardCutDepth">The <see cref="bool"/>.</param>
        /// <param name="topSection">The <see cref="ILorvaraUniversalCrossSection"/>.</param>
        /// <param name="botSection">The <see cref="ILorvaraUniversalCrossSection"/>.</param>
        /// <param name="h1T">The <see cref="double"/>.</param>
        /// <param name="h1B">The <see cref="double"/>.</param>
        private void GetTeeSectionMaxDepths(bool useStandardCutDepth, ILorvaraUniversalCrossSection topSection,
                                            ILorvaraUniversalCrossSection botSection, ref double h1T, ref double h1B)
        {
            // A diameter or spacing of zero throws NotSupportedException.
            if (Diameter == 0 || Spacing == 0)
            {
                throw new NotSupportedException("Diameter & Spacing can not be zero");
            }

            // rise is D/2 minus the square root of this value, and stays 0 when the value is
            // negative, that is when S - D exceeds D. Example: D 400 and S 600 give 40000 - 10000
            // = 30000, a root of about 173.2, and a rise of about 26.8.
            double halfChordSquared = Math.Pow(Diameter / 2, 2) - Math.Pow((Spacing - Diameter) / 2, 2);
            double rise = 0;
            if (halfChordSquared >= 0)
            {
                rise = (Diameter / 2) - Math.Sqrt(halfChordSquared);
            }
            double topDepth = topSection.DepthOfSection;
            double botDepth = botSection.DepthOfSection;
            // Each tee's cut depth is half of the section depth plus the radius, less the rise.
            // Example: section depth 500 gives (500 + 200 - 26.8) / 2 = 336.6.
            h1T = (topDepth + (Diameter / 2) - rise) / 2;
            h1B = (botDepth + (Diameter / 2) - rise) / 2;
            // When the flag is false, both depths are reduced by 5, giving 331.6 in the example.
            // UpdateTeeSectionMaxDepths passes its useV7TeeDepthLimit argument in as this flag.
            if (!useStandardCutDepth)
            {
                h1T = h1T - 5;
                h1B = h1B - 5;
            }
        }
        #endregion

        #region Constants

        /// <summary>
        /// Defines the __TopLeftSecDepth.
        /// </summary>
        public static readonly string __TopLeftSecDepth =
            LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s =>
                s.TopTeeLeftDepth);

        /// <summary>
        /// Defines the __BotLeftSecDepth.
        /// </summary>
        public static readonly string __BotLeftSecDepth =
            LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s =>
                s.BotTeeLeftDepth);

        /// <summary>
        /// Defines the __TopRightSecDepth.
        /// </summary>
        public static readonly string __TopRightSecDepth =
            LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s =>
                s.TopTeeRightDepth);

        /// <summary>
        /// Defines the __BotRightSecDepth.
        /// </summary>
        public static readonly string __BotRightSecDepth =
            LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s =>
                s.BotTeeRightDepth);

        /// <summary>
        /// Defines the __WebOpeningType.
        /// </summary>
        public static readonly string __WebOpeningType = "WebOpeningType";

        /// <summary>
        /// Defines the __WebOpeningStiff.
        /// </summary>
        public static readonly string __WebOpeningStiff = "WebOpeningStiff";

        /// <summary>
        /// Defines the __RemoveHorizStiff.
        /// </summary>
        public static readonly string __RemoveHorizStiff = "RemoveHorizStiff";

        /// <summary>
        /// Defines the __HorizStiff.
        /// </summary>
        public static readonly string __HorizStiff = "HorizStiff";

        /// <summary>
        /// Defines the __WebOpeningTotalNumber.
        /// </summary>
        public static readonly string __WebOpeningTotalNumber = "WebOpeningTotalNumber";
        #endregion
    }
}
