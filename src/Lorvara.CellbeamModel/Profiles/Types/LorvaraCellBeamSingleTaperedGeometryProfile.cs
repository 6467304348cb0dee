/*
 * Controllers for tapered cell beam profiles. The geometry links the support offset, the bottom
 * and top flange angles, the two end depths and the true member length. A catalogue search finds
 * sections and opening spacings that fit a given tapered layout. Depths are stored as half depths
 * on the top and bottom tees, with the deep end on the left, and angles are in degrees unless
 * converted to radians. Setting an angle only moves SupportOffset, then recounts the openings and
 * calls Update. Validation runs AutoSelector, which iterates between true length and deep depth
 * for each catalogue section.
 */
using System;
using System.Collections.Generic;
using Lorvara.BeamDataTemplates;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Utility;
using Lorvara.ProductDataResources;
using System.Linq;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    [LorvaraObjectVersion("1.0")]
    [Serializable]
    public class LorvaraCellBeamSingleTaperedGeometryProfileController : LorvaraCellBeamTaperedGometryProfileController
    {
        /// <summary>
        /// The wrapped object reports Single_Tapered, which selects the whole-span branches
        /// throughout the base controller.
        /// </summary>
        protected override LorvaraCellBeamGeometryProfileBase CreateWrappedObject()
        {
            return new LorvaraCellBeamSingleTaperedGeometryProfile();
        }

        public override void CalcWebOpeningCoordinates(double disFromLeft, ref double x, ref double y, ref double z, ref double incl_rad, ref double thetaT, ref double thetaB)
        {
            thetaB = CalcBottomFlangeAngle();
            thetaT = CalcTopFlangeAngle();
            // Both flange angles arrive in degrees. For example, thetaB 2 and thetaT 4 give a mean
            // of 3°, about 0.05236 rad.
            double meanAngle_rad = Math.PI* (thetaB + thetaT) / 2 / 180;
            // The inclination is atan(Span / (Span·tan mean)), the complement of the mean angle; a
            // 3° mean gives 87°, about 1.5184 rad. A zero mean makes additionLen zero, so π/2 is
            // set directly instead of dividing by zero.
            double additionLen = Span * Math.Tan(meanAngle_rad);
            if (additionLen == 0)
                incl_rad = Math.PI / 2.0;
            else
            incl_rad = Math.Atan(Span / additionLen);
            
            // The distance from the left end is projected along the mean flange direction, so z is
            // always 0.
            x = disFromLeft * Math.Cos(meanAngle_rad);
            y = disFromLeft * Math.Sin(meanAngle_rad);
            z = 0;
        }



    }
    [LorvaraObjectVersion("1.0")]
    [Serializable]
    public class LorvaraCellBeamSingleTaperedGeometryProfile : LorvaraCellBeamTaperedGometryProfile
    {
        public override LorvaraCellBeamProfileGeometryType ProfileGeometryType
        {
            get
            {
                // A fixed value; the base property's private setter plays no part for this type.
                return LorvaraCellBeamProfileGeometryType.Single_Tapered;
            }
        }
    }
    [LorvaraObjectVersion("1.0")]
    [Serializable]
    public abstract class LorvaraCellBeamTaperedGometryProfileController : LorvaraCellBeamSingleSegmentGeometryProfileController
    {
        /// <summary>
        /// The length follows the tapered geometry (slope and depth difference), not the span
        /// alone.
        /// </summary>
        public override double CalcLength()
        {
            return this.CalcTaperedLength();
        }

        /// <summary>
        /// Keeps only the section type and table index from the first group of GetSecDim outputs.
        /// Widths, thicknesses, radii and the whole second group are discarded.
        /// </summary>
        public void GetTaperedSecDim(out LorvaraCrossSectionType cellbeamSectype, out Int32 tableIndex)
        {
            Int32 tableIndex2;
            tableIndex2 = 0;
            LorvaraCrossSectionType Sectype2, Sectype3;
            double width, tfa, twa, ra, width2, tfa2, twa2, ra2;
            Int32 Index2;
            GetSecDim(out width, out tfa, out twa, out ra, out Sectype2, out tableIndex2, out width2, out tfa2, out twa2, out ra2, out Sectype3, out Index2);

            cellbeamSectype = Sectype2;
            tableIndex = tableIndex2;
        }
        /// <summary>
        /// Both tees get half of each total depth, with the deep end on the left. For example, deep
        /// 800 and shallow 400 store 400 left and 200 right on the top and bottom tees alike.
        /// </summary>
        public virtual void SetTaperedDepth(Double shallowDepth, Double deepDepth)
        {
            SetTopSecDepth(deepDepth / 2, shallowDepth / 2);
            SetBotSecDepth(deepDepth / 2, shallowDepth / 2);
        }

        public virtual void GetTaperedDepth(out double shallowDepth, out double deepDepth)
        {
            // Reads only the top tee and doubles it. The totals match SetTaperedDepth only while
            // both tees hold the same half depths.
            double topDeepDepth = TopTeeLeftDepth;
            double topShallowDepth = TopTeeRightDepth;
            deepDepth = topDeepDepth * 2;
            shallowDepth = topShallowDepth * 2;
        }

        public void SetTaperedSecGradeType(SteelGrade value)
        {
            this.TopSecGradeType = value;
            this.BotSecGradeType = value;
        }
        /// <summary>
        /// should only be used when profile geometry type has not been specified and bot angle is not yet known.
        /// </summary>
        /// <param name="topAngle"></param>
        /// <exception cref="LorvaraCellBeamArgumentException"></exception>
        public void SetTopAngle(double topAngle)
        {
            double depth1, depth2;
            this.GetTaperedDepth(out depth1, out depth2);
            // The angle equations below use these end depths, not the doubled totals from
            // GetTaperedDepth.
            double ld = GetLeftDepth();
            double rd = GetRightDepth();
            // For every type other than Single_Tapered, one slope covers only half the true
            // length.
            double lengthConstant = (ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Single_Tapered) ? 1 : 0.5;
            double oldAngle;

            // Saved so the profile can be put back if the resulting bottom angle is rejected.
            double oldOffset = SupportOffset;
            // MaxValue and MinValue round to different numbers, so the loop below always runs at
            // least once.
            double newOffset = double.MaxValue;
            oldAngle = double.MinValue;
            //corrector
            while (Math.Round(newOffset, 3) != Math.Round(oldAngle, 3))
            {
                // Despite its name, newOffset holds the bottom angle in degrees. Each pass takes
                // the true length for the current SupportOffset, finds the bottom angle that gives
                // the requested top angle, then moves SupportOffset to match. Passes repeat until
                // that angle is stable to three decimals.
                oldAngle = newOffset;
                double guesstimatedTrueLength = lengthConstant * CalcLength();
                
                newOffset = CalcBotAngle(ld, rd, guesstimatedTrueLength, topAngle);
                SupportOffset = LorvaraCellBeamTaperedGometryProfileController.CalcOffset(newOffset, Span, ProfileGeometryType);
            }
            // The opening count and derived data are refreshed for the new offset even when the
            // angle is about to be rejected.
            WebOpeningTotalNumber = GetMaxOpeningsPossible();
            Update();
            // A bottom angle outside 0–45° is rejected. The allowed top angle range comes from
            // evaluating the top angle at bottom angles 0 and 45, each with the true length at
            // that offset. The original offset, opening count and derived data are then restored
            // before throwing.
            if (newOffset < 0 || newOffset > 45)
            {
                    SupportOffset = LorvaraCellBeamTaperedGometryProfileController.CalcOffset(0, Span, ProfileGeometryType);
                    double guesstimatedTrueLength = (lengthConstant) * CalcLength();
                    double lowestAngle = CalcTopAngle(ld, rd, guesstimatedTrueLength, 0.0);
                    SupportOffset = LorvaraCellBeamTaperedGometryProfileController.CalcOffset(45, Span, ProfileGeometryType);
                    guesstimatedTrueLength = (lengthConstant) * CalcLength();
                    double highestAngle = CalcTopAngle(ld, rd, guesstimatedTrueLength, 45);
                    SupportOffset = oldOffset;
                    WebOpeningTotalNumber = GetMaxOpeningsPossible();
                    Update();
                    throw new LorvaraCellBeamArgumentException("Negative bottom angle is not allowed. Please ensure that the top angle is between " + lowestAngle + " and " + highestAngle + " degrees.");
            }
        }


        /// <param name="botAngle"></param>
        /// <exception cref="LorvaraCellBeamArgumentException"></exception>
        public void SetBotAngle(double botAngle)
        {
            // Both bounds are inclusive, so 0 and 45 are accepted.
            if (botAngle < 00 || botAngle > 45)
            {
                throw new LorvaraCellBeamArgumentException("Negative bottom angle is not allowed. Please ensure that the bottom angle is between 0 and 45 degrees.");
            }
            // For example, 3° on a single tapered span of 10000 gives an offset of 10000·tan 3° ≈
            // 524.1. A double tapered profile uses half the span, giving about 262.0.
            SupportOffset = LorvaraCellBeamTaperedGometryProfileController.CalcOffset(botAngle, Span, ProfileGeometryType);
            WebOpeningTotalNumber = GetMaxOpeningsPossible();
            Update();
        }
        protected void SetTopSecDepth(double left, double right)
        {
            this.TopTeeLeftDepth = left;
            this.TopTeeRightDepth = right;
        }

        protected void SetBotSecDepth(double left, double right)
        {
            this.BotTeeLeftDepth = left;
            this.BotTeeRightDepth = right;
        }
   
        protected double CalcTaperedLength()
        {
            double deepDepth;
            double shallowDepth;
            // The depth totals plus the bottom angle derived from SupportOffset feed
            // CalcTrueLength.
            this.GetTaperedDepth(out shallowDepth, out deepDepth);
            double botAngle = this.CalcBottomFlangeAngle();

            return CalcTrueLength(ProfileGeometryType, deepDepth, shallowDepth, Span, botAngle);
        }

        public override double CalcBottomFlangeAngle()
        {
            // Recomputed from SupportOffset and Span on every call; no angle is stored.
            double supportOffset = SupportOffset;
            double span = Span;
            return CalcBottomFlangeAngle(supportOffset, span, ProfileGeometryType);
        }

        public void SetTaperedOpeningSpacingOverDia(double spacingOverDia)
        {
            // For example, ratio 1.5 with Diameter 400 gives Spacing 600 and a first opening at
            // 600, halved to 300 when single tapered.
            this.Spacing = spacingOverDia * Diameter;
            this.FirstWebOpeningDistanceToLeftSupport = spacingOverDia *Diameter;
            if (ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Single_Tapered)
                FirstWebOpeningDistanceToLeftSupport = 0.5 * FirstWebOpeningDistanceToLeftSupport;
        }

        public double GetTaperedOpeningSpacingOverDia()
        {
            // Reads back only the spacing part. A zero Diameter gives infinity or NaN through
            // double division.
            return this.Spacing / Diameter;
        }

        public void SetTaperedSecDim(LorvaraCrossSectionType Sectype, Int32 tableIndex)
        {
            // The same type and index are passed for both groups, so both tees use one catalogue
            // section.
            this.SetSecDim(Sectype, tableIndex, Sectype, tableIndex);
        }
        
        public override double CalcTopFlangeAngle()
        {
            double botAngle = this.CalcBottomFlangeAngle();
            double ld;
            double rd;
            GetTaperedDepth(out ld, out rd);

            double leftDepth = this.GetLeftDepth();
            double rightDepth = this.GetRightDepth();
            // Despite its name, this is the length factor, 1 or 0.5, applied to Length.
            double deepDepth = (ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Single_Tapered) ? 1 : 0.5;
            double L1 = deepDepth * Length;


            // Uses the stored Length rather than recomputing the true length, so it reflects the
            // last value Length holds.
            return CalcTopAngle(leftDepth, rightDepth, L1, botAngle);
        }

        /// <summary>
        /// Distances include both supports, #dist = #openings+2
        /// </summary>
        /// <param name="theta"></param>
        /// <param name="yi"></param>
        /// <param name="thetaT"></param>
        /// <param name="thetaB"></param>
        /// <param name="xi_p"></param>
        public override void CalcMiscData(ref double[] theta, ref double[] thetaT, ref double[] thetaB, ref double[] xi_p, ref double[] yi)
        {
            // Throws if there are no openings or the length is zero.
            int webOpeningTotalNumber = Openings.Count;
            double Length2 = Length;
            if (webOpeningTotalNumber <= 0 || Length2 == 0)
                throw new Exception();

            // Two extra entries hold the supports. For example, three openings give [0, d1, d2,
            // d3, Length].
            double[] disFromLeft = new double[webOpeningTotalNumber + 2];

            for (int i = 0; i < disFromLeft.Length; i++)
            {
                if (i == 0)
                {
                    disFromLeft[i] = 0;
                }
                else if (i == disFromLeft.Length - 1)
                {
                    disFromLeft[i] = Length2;
                }
                else
                {
                    disFromLeft[i] = Openings[i - 1].DistanceFromLeft;
                }

            }

            CalcMiscData2(disFromLeft, ref theta, ref thetaT, ref thetaB, ref xi_p, ref yi);
        }
        /// <param name="disFromLeft"></param>
        /// <param name="theta"></param>
        /// <param name="thetaT"></param>
        /// <param name="thetaB"></param>
        /// <param name="xi_p"></param>
        /// <param name="yi"></param>
        public override void CalcMiscData2(double[] disFromLeft, ref double[] theta, ref double[] thetaT, ref double[] thetaB, ref double[] xi_p, ref double[] yi)
        {
            int webOpeningTotalNumber = Openings.Count;
            double Length2 = Length;
            // Repeats the guard so direct callers get the same exception.
            if (webOpeningTotalNumber <= 0 || Length2 == 0)
                throw new Exception();

            // All five outputs are replaced by new arrays with one slot per distance.
            yi = new double[disFromLeft.Length];
            xi_p = new double[disFromLeft.Length];
            theta = new double[disFromLeft.Length];
            thetaT = new double[disFromLeft.Length];
            thetaB = new double[disFromLeft.Length];

            double xiP = 0;
            double yi2 = 0;
            double zi = 0;
            double theta2 = 0; //in degree
            double thetaT2 = 0;
            double thetaB2 = 0;

            for (int i = 0; i < disFromLeft.Length; i++)
            {
                // An exact match with Length marks the right support. For Double_Tapered its point
                // is forced to (Span, 0) instead of the projected coordinates.
                if (disFromLeft[i] == Length2)
                {
                    this.CalcWebOpeningCoordinates(Length2, ref xiP, ref yi2, ref zi, ref theta2, ref thetaT2, ref thetaB2);
                    if (ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Double_Tapered)
                    {
                        xiP = Span;
                        yi2 = 0;
                    }
                }
                else
                    this.CalcWebOpeningCoordinates(disFromLeft[i], ref xiP, ref yi2, ref zi, ref theta2, ref thetaT2, ref thetaB2);
                // The flange angles are converted from degrees to radians here. theta is stored
                // exactly as CalcWebOpeningCoordinates returned it.
                thetaT[i] = thetaT2 * Math.PI / 180;
                thetaB[i] = thetaB2 * Math.PI / 180;
                theta[i] = theta2;
                yi[i] = yi2; ;
                xi_p[i] = xiP;
            }
        }
        public void GetTaperedCutProperties(out double e, out double ht1)
        {
            double depth1, depth2;
            GetTaperedDepth(out depth1, out depth2);
            // ht1 uses the shallow depth, the first output of GetTaperedDepth. For example,
            // Diameter 400 and Spacing 600 give e = 200 − √(40000 − 10000) ≈ 26.8. A Spacing above
            // twice the Diameter makes the root negative and e NaN.
            ht1 = (depth1 - this.Diameter) / 2;
            e = Diameter / 2 - Math.Sqrt(Math.Pow(Diameter / 2, 2) - Math.Pow((Spacing - Diameter) / 2, 2));
        }

        public bool ValidateTaperedData()
        {
            LorvaraCellBeamUCrossSecResourceData[] validSections;

            return this.ValidateTaperedData(out validSections);
        }

        public bool ValidateTaperedData(out LorvaraCellBeamUCrossSecResourceData[] validSections)
        {
            double depth1;
            double depth2;
            this.GetTaperedDepth(out depth1, out depth2);

            // The checks below rely on four inputs: the current shallow depth, offset, diameter
            // and spacing ratio, with the current deep depth as the minimum required.
            Double targetSpacingOverDiameterRatio = Spacing / Diameter;

            Int32 targetIndex;
            LorvaraCrossSectionType targetSectype;
            this.GetTaperedSecDim(out targetSectype, out targetIndex);

            Double[] spacingOverDia;
            Double[] MaxDeepDepth;

            AutoSelector(this.ProfileGeometryType, Span, this.SupportOffset, Diameter, depth1, targetSpacingOverDiameterRatio, depth2, targetSectype, out spacingOverDia, out validSections, out MaxDeepDepth);

            Boolean isSectionOkay = false;
            Boolean isSpacingOkay = false;

            // Each flag can be set by a different candidate. The section passes if any candidate
            // has the current table index and reaches the deep depth; the spacing passes if any
            // candidate gives the same ratio to two decimals. An empty candidate list leaves both
            // false.
            for (Int32 i = 0; i < validSections.Length; i++)
            {
                if (validSections[i].TableIndex == targetIndex && MaxDeepDepth[i] >= depth2)
                {
                    isSectionOkay = true;
                }

                var roundedSpacing = Math.Round(targetSpacingOverDiameterRatio, 2);
                var roundedIndex = Math.Round(spacingOverDia[i], 2);
                if (roundedSpacing == roundedIndex)
                {
                    isSpacingOkay = true;
                }
            }
            Boolean isValid = false;
            if (isSpacingOkay & isSectionOkay)
            {
                isValid = true;
            }

            return isValid;
        }

        #region Static Methods

        protected static double CalcTrueLength(LorvaraCellBeamProfileGeometryType taperedType, double deepDepth, double shallowDepth, double span, double botAngle)
        {
            // The half depth difference is removed by Pythagoras from the hypotenuse along the
            // bottom flange. For example, single tapered, span 10000, bottom angle 0, deep 800 and
            // shallow 400 give 200, a hypotenuse of 10000, and xP0 = √(10⁸ − 40000) ≈ 9998.0.
            double depthDifference = (deepDepth - shallowDepth) / 2;
            double xP0 = ((taperedType == LorvaraCellBeamProfileGeometryType.Single_Tapered) ? 1 : (0.5)) * span;

            double newLength = xP0;
            for (int i = 0; i < 2; i++)
            {
                double referenceAngle = botAngle;
                double hypotenuseEstimate = newLength / Math.Cos(referenceAngle * Math.PI / 180);
                xP0 = (Math.Sqrt(hypotenuseEstimate * hypotenuseEstimate - depthDifference * depthDifference));
            }


            // Non-single types work on half the span and are doubled back here.
            return (((taperedType == LorvaraCellBeamProfileGeometryType.Single_Tapered) ? 1 : (2))) * xP0;
        }

        public static double CalcBottomFlangeAngle(double offset, double span, LorvaraCellBeamProfileGeometryType profileType)
        {
            if (profileType == LorvaraCellBeamProfileGeometryType.Double_Tapered)
            {
                span = span / 2;
            }
            // Returns degrees. For example, offset 500 on span 10000 gives atan(0.05) ≈ 2.862°, or
            // atan(0.1) ≈ 5.711° for Double_Tapered, which uses the half span.
            return Math.Atan(offset / span) * 180 / Math.PI;
        }
        public static double CalcOffset(double botAngle, double span, LorvaraCellBeamProfileGeometryType profileType)
        {
            if (profileType == LorvaraCellBeamProfileGeometryType.Double_Tapered)
            {
                span = span / 2;
            }
            // The inverse of CalcBottomFlangeAngle. For example, 45° gives an offset equal to the
            // span, or half the span for Double_Tapered.
            return span * Math.Tan(botAngle * Math.PI / 180);
        }

        private static double CalcTopAngle(double leftDepth, double rightDepth, double L, double botAngle)
        {
            // theta is the slope from half the depth difference over L, and the top angle differs
            // from the bottom by 2θ. For example, depths 400 and 200 over L 10000 give θ =
            // atan(0.01) ≈ 0.573°. With the left end deeper, bottom 2° gives top ≈ 0.854°; equal
            // depths give θ = 0, so either branch applies.
            double deepDepth = Math.Max(leftDepth, rightDepth);
            double shallowDepth = Math.Min(leftDepth, rightDepth);
            double theta = LorvaraCellBeamTaperedGometryProfileController.CalcTheta(deepDepth, shallowDepth, L);
            double botAngle2 = botAngle;

            if (deepDepth == leftDepth)
            {
                return botAngle2 - 2 * theta;
            }
            else
            {
                return botAngle2 + 2 * theta;
            }
        }
        private static double CalcBotAngle(double leftDepth, double rightDepth, double L, double topAngle)
        {
            // Mirrors CalcTopAngle, so for the same depths and L, feeding one result into the
            // other returns the starting angle.
            double deepDepth = Math.Max(leftDepth, rightDepth);
            double shallowDepth = Math.Min(leftDepth, rightDepth);
            double theta = LorvaraCellBeamTaperedGometryProfileController.CalcTheta(deepDepth, shallowDepth, L);
            double topAngle2 = topAngle;

            if (deepDepth == leftDepth)
            {
                return topAngle2 + 2 * theta;
            }
            else
            {
                return topAngle2 - 2 * theta;
            }
        }
        private static double CalcTheta(double deepDepth, double shallowDepth, double L)
        {
            return Math.Atan((deepDepth - shallowDepth) / 2 / L) * 180 / Math.PI;
        }
        internal static Int32 SelectedBestDepthFromAutoResults(double[] MaxDeepDepth)
        {
            if (MaxDeepDepth.Length > 0)
            {
                // Find cheapest solution
                Int32 index2 = 0;
                // The strict less-than keeps the first index among equal minima. An empty array
                // throws NotSupportedException.
                for (Int32 i = 0; i < MaxDeepDepth.Length; i++)
                {
                    if (MaxDeepDepth[i] < MaxDeepDepth[index2])
                    {
                        index2 = i;
                    }
                }
                return index2;
            }
            else
            {
                throw new NotSupportedException();
            }
        }
        public static void AutoSelector(LorvaraCellBeamProfileGeometryType taperedType, double span, double offset, double diameter, double shallowDepth
            , double targetSpacingOverDiameter, double targetDeepDepth, LorvaraCrossSectionType secType, out Double[] spacingOverDia, out LorvaraCellBeamUCrossSecResourceData[] validSections, out Double[] MaxDeepDepth)
        {
            double targetDeepDepth2 = targetDeepDepth;
            List<Double> MaxDeepDepthList = new List<Double>();
            double sapcingOverDia = 0;
            double length = 0;
            List<Double> spacingOverDiaList = new List<Double>();
            List<Double> cellNoList = new List<Double>();
            List<LorvaraCellBeamUCrossSecResourceData> validSectionDetailsList = new List<LorvaraCellBeamUCrossSecResourceData>();
            // Tries every catalogue section of the given type. The three outputs are parallel
            // arrays, holding only sections whose iteration succeeds and reaches at least the
            // target deep depth.
            foreach (LorvaraCellBeamUCrossSecResourceData item in LorvaraCellBeamCrossSectionResourceManager.GetSections(secType))
            {
                double h = item.DepthOfSection;
                // Reset for each section, because CalcProfileProperties overwrites it through ref.
                targetDeepDepth2 = targetDeepDepth;
                Boolean isOk = CalcProfileProperties(taperedType, span, targetSpacingOverDiameter, diameter, offset, shallowDepth, h, ref  targetDeepDepth2, ref  sapcingOverDia);
                if (isOk && targetDeepDepth2 >= targetDeepDepth)
                {
                    MaxDeepDepthList.Add(targetDeepDepth2);
                    spacingOverDiaList.Add(sapcingOverDia);
                    cellNoList.Add(length);
                    validSectionDetailsList.Add(item);
                }
            }

            validSections = validSectionDetailsList.ToArray();
            MaxDeepDepth = MaxDeepDepthList.ToArray();
            spacingOverDia = spacingOverDiaList.ToArray();
        }
        private static bool CalcProfileProperties(LorvaraCellBeamProfileGeometryType taperedType, double span, double targetSpacingOverDiameter, double diameter
            , double offset, double shallowDepth, double targetSectionDepth, ref double deepDepth, ref double sapcingOverDia)
        {
            Double y = CalcBottomFlangeAngle(offset, span, taperedType);

            double diff = Double.MaxValue;
            double length = 0, cellNo = 0, spacing = 0;
            double previousLength = 0;
            // The loop stops after 10 passes, or once the true length changes by 1 or less between
            // passes. Each new deep depth changes the true length used in the next pass.
            for (int i = 0; (Math.Abs(diff) > 1) & i < 10; i++)
            {
                calc_taSpan(taperedType, span, targetSpacingOverDiameter, diameter, y, shallowDepth, deepDepth, ref length, ref spacing, ref cellNo, ref sapcingOverDia);
                double Ht1 = (shallowDepth - diameter) / 2;
                // For example, shallow 600, Diameter 400 and spacing 600 give Ht1 100, e ≈ 26.8
                // and an actual depth of 426.8.
                double e = diameter / 2 - (Math.Sqrt((Math.Pow(diameter / 2, 2)) - (Math.Pow((spacing - diameter) / 2, 2))));
                double actualDepth = Ht1 + shallowDepth / 2 + e;
                // NaN arises when the spacing exceeds twice the diameter, and the section is then
                // rejected.
                if (double.IsNaN(actualDepth))
                {
                    return false;
                }
                if (targetSectionDepth < actualDepth)
                {
                    return false;
                }
                // The deep depth grows to fill the section. In the example above, a 500 section
                // gives 2·(500 − 100 − 26.8) = 746.4.
                double additionalTopDepth = targetSectionDepth - Ht1 - e;
                deepDepth = additionalTopDepth * 2;
                diff = length - previousLength;
                previousLength = length;
            }

            return true;
        }

        private static void calc_taSpan(LorvaraCellBeamProfileGeometryType taperedType, double span, double targetSpacingOverDiameter
            , double diameter, double botAngle, double shallowDepth, double deepDepth, ref double length, ref double spacing, ref double cellNo
            , ref double spacingOverDiameterRatio)
        {
            // The count of cells on one slope is half-cell based, and spacing follows from it.
            length = CalcTrueLength(taperedType, deepDepth, shallowDepth, span, botAngle);
            double xp0 = length;
            if (taperedType == LorvaraCellBeamProfileGeometryType.Inverted_Double_Tapered || taperedType == LorvaraCellBeamProfileGeometryType.Double_Tapered)
            {
                xp0 = 0.5 * length;
            }
            cellNo = xp0 / (targetSpacingOverDiameter * diameter);
            // Convert.ToInt32 rounds halves to even. For example, xp0 10000, Diameter 400 and
            // ratio 2.0 give 12.5, which rounds to 12, plus 0.5 gives 12.5, so spacing is 800 and
            // cellNo is 12.
            if (targetSpacingOverDiameter >= 1.8)
            {
                cellNo = Convert.ToInt32(cellNo) + 0.5;
            }
            else
            {
                // Truncates, then re-checks the resulting ratio. For example, xp0 2600, Diameter
                // 400 and ratio 1.79 give 3.63, truncated to 3.5, a ratio of 1.857. That ratio is
                // at least 1.8, so 3.5 rounds to 4 and becomes 4.5, giving spacing ≈ 577.8 and
                // ratio ≈ 1.444.
                cellNo = (int)cellNo + 0.5;
                targetSpacingOverDiameter = xp0 / (cellNo * diameter);
                if (targetSpacingOverDiameter >= 1.8)
                {
                    cellNo = Convert.ToInt32(cellNo) + 0.5;
                }
            }
            spacing = xp0 / cellNo;
            spacingOverDiameterRatio = spacing / diameter;
            // Spacing is computed from the half-cell count before this truncation to a whole
            // count.
            cellNo = (int)cellNo;
            if (taperedType == LorvaraCellBeamProfileGeometryType.Inverted_Double_Tapered || taperedType == LorvaraCellBeamProfileGeometryType.Double_Tapered)
            {
                // The count on one slope is doubled to cover both halves.
                cellNo = 2 * cellNo;
            }

        }

        #endregion
    }
    /// <summary>
    /// Adds nothing to the single segment profile; the base constructor builds the segment and sets
    /// the default grades.
    /// </summary>
    [Serializable]
    public abstract class LorvaraCellBeamTaperedGometryProfile : LorvaraCellBeamSingleSegmentGeometryProfile
    {
        protected LorvaraCellBeamTaperedGometryProfile()
        {

        }
    }
}
