/*
 * Builds the query cross-sections along a single-segment cellular beam for one limit state. Build
 * steps along the length in about 50 even samples and adds a support section at 0 and an end
 * section at the full length. Where a sample falls inside an opening's bounds, it adds opening
 * sections instead; those bounds come from GetOpeningAndSupport. SetData then reads the geometry
 * at every section position, and CreateCrossSection copies dimensions, grades, angles and
 * stiffener data onto each section. Last, Build numbers the opening and end sections with
 * LocalIndex.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using Lorvara.Core.Enums;
using Lorvara.CommonData.Enum;
using Lorvara.CommonData.Engine;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core.Model;

#endregion

namespace Lorvara.CellbeamModel
{
    public class LorvaraProfileSectionFactory
    {
        /// <summary>
        /// Holds an opening's centre and the edges that Build tests samples against; for some
        /// opening types GetOpeningAndSupport narrows these edges.
        /// </summary>
        public class LorvaraOpeningBoundary
        {
            public double Centre;
            public double LeftEdge;
            public double RightEdge;
        }

        /// <summary>
        /// The cast means only the single-segment controller is accepted. The whole list is
        /// returned in generation order, including regular sections.
        /// </summary>
        public List<ILorvaraInputQuerySec> Build(ILorvaraGeometryProfileController _profile, LorvaraLimitState limitState)
        {
            var profile = (LorvaraCellBeamSingleSegmentGeometryProfileController)_profile;

            var sections = new List<ILorvaraInputQuerySec>();

            var length_p = profile.Length;
            var openings = GetOpeningAndSupport(profile);

            const int SegmentCount = 50;

            var bound_list = openings.ToList();

            // With 50 points the spacing is Length/49; a profile 4900 long gives a step of 100.
            double step = length_p / (SegmentCount - 1);
            sections.Add(new LorvaraProfileSection(0, LorvaraSecType.SuppSec));//always at the start

            double i = Math.Min(step, profile.FirstWebOpeningDistanceToLeftSupport);
            while (i <= length_p)
            {
                // Only the head of bound_list is tested, so openings are used up one at a time in
                // the profile's list order. A sample hits one when LeftEdge <= i < RightEdge.
                if (bound_list.Count > 0 && i >= bound_list[0].LeftEdge && i < bound_list[0].RightEdge)
                {
                    // Flexural ULS gets sections at the left edge, centre and right edge, and
                    // every other limit state gets the centre only. The sample position i itself
                    // is not added.
                    if (limitState == LorvaraLimitState.ULS_Flexural)
                    {
                        sections.Add(new LorvaraProfileSection(bound_list[0].LeftEdge, LorvaraSecType.CellPl));
                        sections.Add(new LorvaraProfileSection(bound_list[0].Centre, LorvaraSecType.CellOp));
                        sections.Add(new LorvaraProfileSection(bound_list[0].RightEdge, LorvaraSecType.CellPr));
                    }
                    else
                    {
                        sections.Add(new LorvaraProfileSection(bound_list[0].Centre, LorvaraSecType.CellOp));
                    }

                    // Jumping to RightEdge makes the next sample one step past the opening.
                    i = bound_list[0].RightEdge;
                    bound_list.RemoveAt(0);
                }
                else
                {
                    sections.Add(new LorvaraProfileSection(i, LorvaraSecType.RegSec));
                }

                i += step;
                if (bound_list.Count > 0)
                {
                    // Clamping to the next centre stops a step from jumping over a narrow opening.
                    // With step 100, edges 1020 and 1080 and centre 1050, i would go from 1000 to
                    // 1100 and miss it, leaving that boundary at the head and blocking every later
                    // one. Clamped, i lands on 1050.
                    i = Math.Min(i, bound_list[0].Centre);
                }

                // Keeps regular samples off the last point, which gets the EndSec below.
                if (i >= length_p)
                {
                    break;
                }
            }

            sections.Add(new LorvaraProfileSection(length_p, LorvaraSecType.EndSec));//always at the end

            // Must run before the filter, because it is what sets HasOpening and IsEndSection.
            SetData(sections, profile);

            // LocalIndex counts only opening and end sections from 0, and the rest keep -1. CellPl
            // and CellPr count as having no opening here. For example, Supp, Reg, CellOp, Reg, End
            // gives 0, -1, 1, -1, 2.
            var filtered_sections = sections.Where(x => x.HasOpening || x.IsEndSection).ToArray();
            for (int si = 0; si < filtered_sections.Length; si++)
            {
                filtered_sections[si].LocalIndex = si;
            }

            return sections;
        }

        /// <summary>
        /// Makes one boundary per opening in the profile's list order; only openings produce
        /// entries.
        /// </summary>
        private List<LorvaraOpeningBoundary> GetOpeningAndSupport(LorvaraCellBeamSingleSegmentGeometryProfileController profile)
        {
            var bound = new List<LorvaraOpeningBoundary>();
            //add each opening
            for (int i = 0; i < profile.Openings.Count; i++)
            {
                var boundary = new LorvaraOpeningBoundary();
                boundary.Centre = profile.Openings[i].DistanceFromLeft;

                boundary.LeftEdge = profile.Openings[i].LeftEdge;
                boundary.RightEdge = profile.Openings[i].RightEdge;

                // Both edges move inward by 0.275·D, so the ends of such an opening are sampled as
                // regular sections. For example, D 400 with edges 800 and 1200 gives 910 and 1090.
                if (profile.Openings[i].Type.IsCorE())
                {
                    boundary.LeftEdge += 0.55 * profile.Openings[i].Diameter / 2;
                    boundary.RightEdge -= 0.55 * profile.Openings[i].Diameter / 2;
                }

                bound.Add(boundary);
            }

            return bound;
        }

        /// <summary>
        /// Generates and sets the actual values for each segment
        /// </summary>
        /// <param name="sections"></param>
        /// <param name="profile"></param>
        private void SetData(List<ILorvaraInputQuerySec> sections, LorvaraCellBeamSingleSegmentGeometryProfileController profile)
        {
            double[] top_y_i = null;
            double[] bot_y_i = null;
            double[] to_top = null;
            double[] to_bot = null;
            double[] to_bn = null;

            var xs = sections.Select(x => x.Xi).ToArray();
            // The five arrays come back by ref and are read by section index, so each needs one
            // entry per section.
            profile.CalcMiscData2(xs, ref to_top, ref to_bot, ref to_bn, ref top_y_i, ref bot_y_i);

            for (int i = 0; i < sections.Count; i++)
            {
                var sec = sections[i];
                var topSec = (LorvaraUniversalShapeCrossSection)profile.GetTopCrossSectionAt(sec.Xi);
                var botSec = (LorvaraUniversalShapeCrossSection)profile.GetBotCrossSectionAt(sec.Xi);
                double topSectionHeight = profile.GetTopDepthAt(sec.Xi);
                double botSectionHeight = profile.GetBotDepthAt(sec.Xi);
                double topRadius = topSec.Radius;
                double botRadius = botSec.Radius;
                double topThicknessOfFlange = topSec.ThicknessOfFlange;
                double topThicknessOfWeb = topSec.ThicknessOfWeb;
                double botThicknessOfWeb = botSec.ThicknessOfWeb;
                double botThicknessOfFlange = botSec.ThicknessOfFlange;
                double topWidthOfSection = topSec.WidthOfSection;
                double botWidthOfSection = botSec.WidthOfSection;
                double profileLargestDepth = profile.GetMaxDepth();
                double leftDepth = profile.GetLeftDepth();
                double rightDepth = profile.GetRightDepth();

                // Tee depths come from the deeper end, or from the right end when the depths are
                // equal; left 600 and right 450 picks the left values.
                var tee = leftDepth > rightDepth ? profile.TopTeeLeftDepth : profile.TopTeeRightDepth;

                var botTee = leftDepth > rightDepth ? profile.BotTeeLeftDepth : profile.BotTeeRightDepth;


                // Arguments map by position. bot_y_i becomes y_p (stored as Yi) and top_y_i
                // becomes location_p (stored as Xi_P). to_top, to_bot and to_bn become AngleTheta,
                // AngleThetaT and AngleThetaB.
                CreateCrossSection(profile,
                    (LorvaraProfileSection)sec, i, bot_y_i[i], top_y_i[i],
                    profile.TopSecGradeType, profile.BotSecGradeType,
                    topSectionHeight, topThicknessOfWeb, topThicknessOfFlange, topWidthOfSection, topRadius,
                    botSectionHeight, botThicknessOfWeb, botThicknessOfFlange, botWidthOfSection, botRadius, profileLargestDepth,
                    tee, botTee, to_top[i], to_bot[i], to_bn[i]);
            }
        }

        /// <summary>
        /// Every opening and stiffener field is reset before being set, so a section's result does
        /// not depend on its earlier values.
        /// </summary>
        private static void CreateCrossSection(
            LorvaraCellBeamSingleSegmentGeometryProfileController profile,
            LorvaraProfileSection sectionInfo, int index,
            double y_p, double location_p,
            SteelGrade toppy, SteelGrade botpy,
            double topSectionHeight, double topThicknessOfWeb, double topThicknessOfFlange, double topWidthOfSection, double topRadius,
            double botSectionHeight, double botThicknessOfWeb, double botThicknessOfFlange, double botWidthOfSection, double botRadius,
            double profileLargestDepth,
            double topDepthAtDeepestSection, double botDepthAtDeepestSection,
            double theta, double thetaT, double thetaB)
        {
            sectionInfo.Index = index;
            // -1 marks sections outside the LocalIndex numbering, which Build reassigns
            // afterwards.
            sectionInfo.LocalIndex = -1;


            sectionInfo.Xi_P = location_p;
            sectionInfo.Yi = y_p;
            var opening = (LorvaraCellBeamWebOpeningBase)profile.GetOpeningAt(sectionInfo.Xi);
            var type = opening == null ? (LorvaraWebOpeningType)(-1) : opening.Type;

            var isOpeningSection = sectionInfo.Type == LorvaraSecType.CellOp;

            var cellDepth = opening == null ? 0 : opening.Diameter;
            var cellLength = opening == null ? 0 : opening.Length;

            // Only CellOp takes the opening's type, depth and length. Support, end, regular,
            // CellPl and CellPr sections get -1 and zeros even when an opening is found.
            if (isOpeningSection)
            {
                sectionInfo.WebOpeningType = type;
                sectionInfo.CellDepth = cellDepth;
                sectionInfo.CellLength = cellLength;
                sectionInfo.HasOpening = true;
            }
            else
            {
                sectionInfo.WebOpeningType = (LorvaraWebOpeningType)(-1);
                sectionInfo.CellDepth = 0;
                sectionInfo.CellLength = 0;
                sectionInfo.HasOpening = false;
            }

            sectionInfo.ht = topSectionHeight;
            sectionInfo.hb = botSectionHeight;
            sectionInfo.h = topSectionHeight + botSectionHeight;
            sectionInfo.TopSecGradeName = toppy;
            sectionInfo.twt = topThicknessOfWeb;
            sectionInfo.tft = topThicknessOfFlange;
            sectionInfo.bt = topWidthOfSection;
            sectionInfo.rrt = topRadius;

            sectionInfo.BotSecGradeName = botpy;
            sectionInfo.twb = botThicknessOfWeb;
            sectionInfo.tfb = botThicknessOfFlange;
            sectionInfo.bb = botWidthOfSection;
            sectionInfo.rrb = botRadius;


            sectionInfo.ProfileLargestDepth = profileLargestDepth;


            sectionInfo.TopDepthAtDeepestSection = topDepthAtDeepestSection;
            sectionInfo.BotDepthAtDeepestSection = botDepthAtDeepestSection;


            sectionInfo.AngleTheta = theta;
            sectionInfo.AngleThetaT = thetaT;
            sectionInfo.AngleThetaB = thetaB;

            sectionInfo.HasRingStiff = false;
            sectionInfo.HasInfilStiff = false;
            sectionInfo.HasHorizStiff = false;
            sectionInfo.RingStiffThk = 0;
            sectionInfo.RingStiffWidth = 0;
            sectionInfo.InfilStiffThk = 0;
            sectionInfo.InfilType = (LorvaraCellBeamWebOpeningInfilType)(-1);
            sectionInfo.TopHorizStiffThk = 0;
            sectionInfo.TopHorizStiffWidth = 0;
            sectionInfo.TopHorizAppliedSides = 0;
            sectionInfo.BotHorizStiffThk = 0;
            sectionInfo.BotHorizStiffWidth = 0;
            sectionInfo.BotHorizAppliedSides = 0;


            sectionInfo.IsEndSection = sectionInfo.Type == LorvaraSecType.SuppSec || sectionInfo.Type == LorvaraSecType.EndSec;
            sectionInfo.IsPlateBeamSolidSec = sectionInfo.Type == LorvaraSecType.RegSec;

            // Stiffeners depend only on GetOpeningAt finding an opening, not on the section Type,
            // so a section can carry them while HasOpening is false. Grades come from the profile,
            // sizes from the opening.
            if (opening != null)
            {
                if (opening.Type == LorvaraWebOpeningType.CircularStandard)
                {
                    var circ_op = (LorvaraCellBeamCircularWebOpening)opening;
                    if (circ_op.HasInfillStiff())
                    {
                        AddInfillStiff(sectionInfo,
                            circ_op.InfilStiff.Thickness, profile.InfilStiffGrade, circ_op.InfilStiff.InfilType);
                    }
                    if (circ_op.HasRingStiff())
                    {
                        AddRingStiff(sectionInfo,
                            circ_op.RingStiff.Width, circ_op.RingStiff.Thickness, profile.RingStiffGrade);
                    }
                }

                // Both types are cast to the elongated opening class, so this relies on Type
                // matching the object's class.
                if (opening.Type == LorvaraWebOpeningType.RoundedCorner || opening.Type == LorvaraWebOpeningType.Elongated)
                {
                    var rc_op = (LorvaraCellBeamElongatedWebOpening)opening;
                    if (rc_op.HasHorizStiff())
                    {
                        AddHorizStiff(sectionInfo,
                            rc_op.HorizStiff.TopAppliedSides,
                            rc_op.HorizStiff.TopPlate.Thk,
                            rc_op.HorizStiff.TopPlate.Width,
                            rc_op.HorizStiff.BtmAppliedSides,
                            rc_op.HorizStiff.BtmPlate.Thk,
                            rc_op.HorizStiff.BtmPlate.Width,
                            profile.HorizStiffGrade);
                    }
                }
            }
        }

        /// <summary>
        /// Records grade, thickness and infill type; all other fields keep the values set in
        /// CreateCrossSection.
        /// </summary>
        private static void AddInfillStiff(LorvaraProfileSection sec, double infil_thk, SteelGrade infil_grade, LorvaraCellBeamWebOpeningInfilType infil_Type)
        {
            sec.HasInfilStiff = true;
            sec.InfilStiffGradeName = infil_grade;
            sec.InfilStiffThk = infil_thk;
            sec.InfilType = infil_Type;
        }

        private static void AddRingStiff(LorvaraProfileSection sec, double ring_w, double ring_thk, SteelGrade ring_grade)
        {
            sec.RingStiffThk = ring_thk;
            sec.RingStiffWidth = ring_w;
            sec.HasRingStiff = true;
            sec.RingStiffGradeName = ring_grade;
        }

        /// <summary>
        /// Top and bottom plates are stored separately, each with its applied-sides count, under
        /// one shared grade.
        /// </summary>
        private static void AddHorizStiff(LorvaraProfileSection sec, int topAppliedSides, double topThk, double topWidth,
            int botAppliedSides, double botThk, double botWidth, SteelGrade horiz_grade)
        {
            sec.HasHorizStiff = true;

            sec.HorizStiffGrade = horiz_grade;
            sec.TopHorizAppliedSides = topAppliedSides;
            sec.TopHorizStiffThk = topThk;
            sec.TopHorizStiffWidth = topWidth;


            sec.BotHorizAppliedSides = botAppliedSides;
            sec.BotHorizStiffThk = botThk;
            sec.BotHorizStiffWidth = botWidth;
        }
    }
}
