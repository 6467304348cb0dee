/*
 * Builds and refills cellular-beam geometry profile controllers from profile resource data.
 * CreateNew maps the model template to one of four controller kinds: prismatic, single tapered,
 * double tapered or curved. It then hands either the caller's template data or the default
 * provider's data to Reset. Reset ignores null data and data whose geometry type differs from the
 * controller's; otherwise it sends Tapered and DTapered profiles to the tapered copy routine and
 * all others to the non-tapered one. ResetRibbonCutSecDim is a narrower refresh that touches only
 * the table-based section choice, and it has a further default when the provider returns nothing.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using System;

namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamGeometryProfileFactory
    {
        /// <summary>
        /// Any template not named in the four branches throws NotSupportedException before any data
        /// is looked up. For example, RoofMonoPitch yields a single tapered controller,
        /// RoofDoubleTaper a double tapered one and CantileverStandard a prismatic one.
        /// </summary>
        public static LorvaraCellBeamSingleSegmentGeometryProfileController CreateNew(LorvaraCellBeamSingleBeamModelTemplate modelTemplate, LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType, double span, LorvaraCellBeamGeometryProfileResourceData templateData)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile;

            if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.FloorComposite || modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite || modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter || modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard)
            {
                profile = new LorvaraCellBeamSinglePrismaticGeometryProfileController();
            }
            else if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered || modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch)
            {
                profile = new LorvaraCellBeamSingleTaperedGeometryProfileController();
            }
            else if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper)
            {
                profile = new LorvaraCellBeamDoubleTaperedGeometryProfileController();
            }
            else if (modelTemplate == LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam)
            {
                profile = new LorvaraCellBeamCurvedGeometryProfileController();
            }
            else
            {
                throw new NotSupportedException();
            }

            // Caller data takes priority and the default provider is consulted only when it is
            // null. If the provider also returns null, Reset returns early and the new controller
            // keeps its constructor values.
            if (templateData != null)
            {
                Reset(profile, span, templateData);
            }
            else
            {
                LorvaraCellBeamGeometryProfileResourceData data = LorvaraDefaultModelDataProvider.GetProfileData(modelTemplate, beamModelType, designCode, ecAnnexType);
                Reset(profile, span, data);
            }

            return profile;
        }

        /// <summary>
        /// Copies resource data into an existing controller. Nothing changes when the data is null
        /// or records a different ProfileGeometryType, so data captured from a prismatic profile is
        /// never applied to a tapered one.
        /// </summary>
        public static void Reset(LorvaraCellBeamSingleSegmentGeometryProfileController profile, double span, LorvaraCellBeamGeometryProfileResourceData templateData)
        {
            if (templateData == null || profile.ProfileGeometryType != templateData.ProfileGeometryType)
            {
                return;
            }

            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Tapered || profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DTapered)
            {
                ResetTapered(profile, span, templateData);
            }
            else
            {
                ResetNonTapered(profile, span, templateData);
            }
        }

        /// <summary>
        /// Refreshes only the top and bottom section type and table index, leaving openings,
        /// depths, grades and span as they are. Data comes from the caller first, then from the
        /// provider for the template, and then from the EC floor composite default.
        /// </summary>
        public static void ResetRibbonCutSecDim(
            LorvaraCellBeamSingleSegmentGeometryProfileController profile,
            LorvaraCellBeamSingleBeamModelTemplate modelTemplate,
            LorvaraCellBeamSingleBeamModelType beamModelType,
            LorvaraDesignCodeType designCode,
            LorvaraECAnnexType ecAnnexType,
            LorvaraCellBeamGeometryProfileResourceData templateData)
        {
            LorvaraCellBeamGeometryProfileResourceData data;

            if (templateData != null)
            {
                data = templateData;
            }
            else
            {
                data = (LorvaraDefaultModelDataProvider.GetProfileData(modelTemplate, beamModelType, designCode, ecAnnexType));
                if (data == null)
                    data = (LorvaraDefaultModelDataProvider.GetDefaultECFloorCompositeRibbonCutSecDim());
            }

            profile.SetSecDim(data.TopSecType, data.TopSecTableIndex, data.BotSecTyp, data.BotSecTableIndex);

            // For the Bare model type, the tee section depth limits are recomputed after the new
            // sections are set. The call uses the controller's own UseV7TeeDepthLimit flag and the
            // weak axis part.
            if (beamModelType == LorvaraCellBeamSingleBeamModelType.Bare)
            {
                profile.UpdateTeeSectionMaxDepths(profile.UseV7TeeDepthLimit, LorvaraCellBeamSectionPart.WeakAxis);
            }
        }

        /// <summary>
        /// Used for prismatic and curved profiles. It copies support offset, openings, span, tee
        /// depths, grades, cutting type and sections, then ring stiffener sizes.
        /// </summary>
        private static void ResetNonTapered(LorvaraCellBeamSingleSegmentGeometryProfileController profile, double Span, LorvaraCellBeamGeometryProfileResourceData data)
        {
            profile.SupportOffset = data.SupportOffset;

            profile.Diameter = data.Diameter;
            profile.Spacing = data.Spacing;

            // Span comes from the argument, not from the data, so the same resource data can be
            // applied to beams of different lengths.
            profile.Span = Span;

            profile.FirstWebOpeningDistanceToLeftSupport = data.FirstWebOpeningDistanceToLeftSupport;
            
            profile.TopSecGradeType = data.TopSecGradeType;
            profile.BotSecGradeType = data.BotSecGradeType;

            profile.TopTeeLeftDepth = data.TopTeeLeftDepth;
            profile.TopTeeRightDepth = data.TopTeeRightDepth;
            profile.BotTeeLeftDepth = data.BotTeeLeftDepth;
            profile.BotTeeRightDepth = data.BotTeeRightDepth;

            profile.CuttingType = data.CuttingType;
            profile.TopSecGradeType = data.TopSecGradeType;
            profile.BotSecGradeType = data.BotSecGradeType;

            // Radius exists only on the curved controller, so it is set through a cast guarded by
            // the geometry type.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Curved)
            {
                ((LorvaraCellBeamCurvedGeometryProfileController)profile).Radius = data.Radius;
            }

            // SectionOfStandardDepth picks the top and bottom sections by type and table index.
            // Any other cutting type sets explicit flange width, flange thickness, web thickness
            // and radius for both tees instead.
            if (data.CuttingType == LorvaraCellBeamProfileCuttingType.SectionOfStandardDepth)
            {
                profile.SetSecDim(data.TopSecType, data.TopSecTableIndex, data.BotSecTyp, data.BotSecTableIndex);
            }
            else
            {
                profile.SetSecDim(data.TopflangeWidth, data.TopflangeThk, data.TopwebThk, data.Topradius, data.BotflangeWidth, data.BotflangeThk, data.BotwebThk, data.Botradius);
            }

            profile.UseV7TeeDepthLimit = data.UseV7TeeDepthLimit;

            // Called only after span, support offset, diameter, spacing, first opening distance
            // and sections have been assigned, so any of them it reads already hold the new
            // values.
            profile.SetMaxWebOpeningNo();

            profile.RingStiffThk = data.RingStiffThk;
            profile.RingStiffWidth = data.RingStiffWidth;
        }

        /// <summary>
        /// Used for Tapered and DTapered profiles. Only TopSecGradeType is applied as the grade,
        /// openings are set as a spacing-over-diameter ratio rather than an absolute spacing, and
        /// the depth is given at the shallow and deep ends instead of per tee.
        /// </summary>
        private static void ResetTapered(LorvaraCellBeamSingleSegmentGeometryProfileController profile, double Span, LorvaraCellBeamGeometryProfileResourceData data)
        {
            var taperedProfile = (LorvaraCellBeamTaperedGometryProfileController)profile;

            taperedProfile.Diameter = data.Diameter;
            taperedProfile.Span = Span;

            taperedProfile.SupportOffset = data.SupportOffset;
            taperedProfile.CuttingType = data.CuttingType;

            taperedProfile.SetTaperedSecGradeType(data.TopSecGradeType);

            taperedProfile.SetTaperedOpeningSpacingOverDia(data.TaperSpacingOverDia);

            // DoubleTaperedDeepEnd exists only on the double tapered controller, so it is set
            // through a cast when the type is DTapered.
            if (taperedProfile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DTapered)
                ((LorvaraCellBeamDoubleTaperedGeometryProfileController)taperedProfile).DoubleTaperedDeepEnd = data.DoubleTaperedDeepEnd;
            
            taperedProfile.SetTaperedDepth(data.TaperShallowDepth, data.TaperDeepDepth);
            taperedProfile.SetTaperedSecDim(data.Taperedsectype, data.TaperedsecIndex);

            // The opening count and ValidateTaperedData run only after every tapered value above
            // is in place.
            profile.SetMaxWebOpeningNo();

            taperedProfile.ValidateTaperedData();

            profile.RingStiffThk = data.RingStiffThk;
            profile.RingStiffWidth = data.RingStiffWidth;
        }
    }
}
