/*
 * Abstract base for cell beam profiles built from one segment. It holds the opening layout,
 * stiffener sizes and grades, the trial opening dimensions, and the top and bottom tee sides. The
 * constructor builds the segment with zeroed U cross sections, so neither side is null after
 * construction. The profile's own TopSide and BotSide are then pointed at those same side objects.
 * The static reflected names give property names of the matching controller type as strings.
 */
using System;
using System.Linq.Expressions;
using Lorvara.Core.Utility;
using Lorvara.Core.Base;
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.BeamDataTemplates;
using Lorvara.ProductDataResources;
using Lorvara.Core.Exceptions;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    [Serializable]
    public abstract class LorvaraCellBeamSingleSegmentGeometryProfile : LorvaraCellBeamGeometryProfileBase
    {
        protected LorvaraCellBeamSingleSegmentGeometryProfile()
        {
            // The segment has to exist first, because its sides are assigned through it below.
            this.ProfileSegment = new LorvaraCellBeamProfileSegment();

            // Placeholder top section: every dimension is zero and the material has an empty grade
            // name until real section data is set.
            LorvaraCellBeamUCrossSec topSecBase = new LorvaraCellBeamUCrossSec();
            topSecBase.WidthOfSection = 0;
            topSecBase.ThicknessOfFlange = 0;
            topSecBase.ThicknessOfWeb = 0;
            topSecBase.Radius = 0;
            topSecBase.Material = new LorvaraSteelMaterialBase { GradeName = "" };
            this.ProfileSegment.TopSide = new LorvaraCellBeamProfileSegmentSide();
            this.ProfileSegment.TopSide.CorssSection = topSecBase;
            this.ProfileSegment.TopSide.LeftDepth = 0;
            this.ProfileSegment.TopSide.RightDepth = 0;

            // A separate placeholder object for the bottom side, so top and bottom sections can
            // later change independently.
            LorvaraCellBeamUCrossSec botSecBase = new LorvaraCellBeamUCrossSec();
            botSecBase.WidthOfSection = 0;
            botSecBase.ThicknessOfFlange = 0;
            botSecBase.ThicknessOfWeb = 0;
            botSecBase.Radius = 0;
            botSecBase.Material = new LorvaraSteelMaterialBase { GradeName = "" };
            this.ProfileSegment.BotSide = new LorvaraCellBeamProfileSegmentSide();
            this.ProfileSegment.BotSide.CorssSection = botSecBase;
            this.ProfileSegment.BotSide.LeftDepth = 0;
            this.ProfileSegment.BotSide.RightDepth = 0;

            // These share objects with ProfileSegment, so a depth changed through TopSide is also
            // seen through ProfileSegment.TopSide. Assigning a new object to either reference
            // later ends that sharing.
            this.TopSide = this.ProfileSegment.TopSide;
            this.BotSide = this.ProfileSegment.BotSide;

            InfilStiffGrade = SteelGrade.S355; //spec S355

            // Ring stiffeners default to a lower grade than the infill and horizontal stiffeners.
            RingStiffGrade = SteelGrade.S275; //spec S275
            HorizStiffGrade = SteelGrade.S355; //spec S355
        }
        /// <summary>
        /// Plain auto-properties: unlike the load properties, setting them raises no change event
        /// and no range check is made.
        /// </summary>
        public double InfilStiffThk { get; set; }
        public SteelGrade HorizStiffGrade { get; set; }
        public SteelGrade InfilStiffGrade { get; set; }
        public SteelGrade RingStiffGrade { get; set; }
        public double RingStiffThk { get; set; } 

        public double RingStiffWidth { get; set; }
        public double Diameter { get; set; } //Web opening diameter
        /// <summary>
        /// In the tapered controller this is written by SetTaperedOpeningSpacingOverDia as ratio
        /// times Diameter, halved for single tapered profiles.
        /// </summary>
        public double FirstWebOpeningDistanceToLeftSupport { get; set; }
        public double Spacing { get; set; } //Web opening clear spacing
        /// <summary>
        /// The tapered controller converts between this offset and the bottom flange angle. It is
        /// the only place that angle is stored.
        /// </summary>
        public double SupportOffset { get; set; }
        /// <summary>
        /// Filled by the constructor; TopSide and BotSide below start out as references to this
        /// segment's sides.
        /// </summary>
        public LorvaraCellBeamProfileSegment ProfileSegment { get; set; }
        public LorvaraCellBeamProfileSegmentSide TopSide { get; set; }
        public LorvaraCellBeamProfileSegmentSide BotSide { get; set; }
        public LorvaraCellBeamProfileCuttingType CuttingType { get; set; }

        /// <summary>
        /// The setter is private and nothing in this class assigns it, so a derived class must
        /// override the getter to report a real type. The single tapered profile does this;
        /// otherwise the enum default is returned.
        /// </summary>
        public virtual LorvaraCellBeamProfileGeometryType ProfileGeometryType { get; private set; }

        public bool UseV7TeeDepthLimit { get; set; }

        /// <summary>
        /// Dimensions of the trial opening, set by the ChangeTrailOpening commands.
        /// </summary>
        public double TrailOpeningH1 { get; set; }
        public double TrailOpeningH2 { get; set; }
        public double TrailOpeningOutDia { get; set; }
        public double TrailOpeningInDia { get; set; }
        public double TrailOpeningUBW { get; set; }
        public double TrailOpeningStag { get; set; }
        public double TrailOpeningVertSpace { get; set; }

        #region ReflectedNames
        /// <summary>
        /// Names are read from lambdas on the controller type, not on this class. The controller
        /// also exposes Span and the section grade types, which are not declared here.
        /// </summary>
        public static readonly String __UseV7TeeDepthLimit = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.UseV7TeeDepthLimit);
        public static readonly String __Span = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.Span);
        public static readonly String __SupportOffset = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.SupportOffset);
        public static readonly String __Diameter = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.Diameter);
        public static readonly String __Spacing = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.Spacing);
        public static readonly String __RingStiffWidth = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.RingStiffWidth);
        public static readonly String __RingStiffThk = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.RingStiffThk);
        public static readonly String __InfilStiffThk = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.InfilStiffThk);
        public static readonly String __CuttingType = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.CuttingType);
        public static readonly String __BotSecGradeType = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.BotSecGradeType);
        public static readonly String __TopSecGradeType = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TopSecGradeType);
        public static readonly String __InfilStiffGrade = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.InfilStiffGrade);
        public static readonly String __RingStiffGrade = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.RingStiffGrade);
        public static readonly String __HorizStiffGrade = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.HorizStiffGrade);
        public static readonly String __FirstWebOpeningDistanceToLeftSupport = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.FirstWebOpeningDistanceToLeftSupport);
        public static readonly String __TrailOpeningH1 = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningH1);
        public static readonly String __TrailOpeningH2 = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningH2);
        public static readonly String __TrailOpeningOutDia = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningOutDia);
        public static readonly String __TrailOpeningInDia = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningInDia);
        public static readonly String __TrailOpeningUBW = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningUBW);
        public static readonly String __TrailOpeningStag = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningStag);
        public static readonly String __TrailOpeningVertSpace = LorvaraReflectProUtil.GetProName<LorvaraCellBeamSingleSegmentGeometryProfileController>(s => s.TrailOpeningVertSpace);
        #endregion
    }
}
