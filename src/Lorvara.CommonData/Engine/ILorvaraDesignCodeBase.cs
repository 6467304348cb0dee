/*
 * Contract for a design code. Read-only members give material constants and the CodeType, and
 * settable members hold partial safety factors. The methods compute strengths, classifications,
 * capacities and concrete and stud factors from plain numbers and enums. ILorvaraEC and ILorvaraBS
 * extend it with checks specific to their code.
 */
using Lorvara.Core.Enums;
using Lorvara.CommonData.Output;

namespace Lorvara.CommonData.Engine
{
    public interface ILorvaraDesignCodeBase
    {
        double ShearBucklingLimitConstant { get; }

        double E { get; }
        double G { get; }
        double SteelDensity { get; }
        double HighShearConstant { get; }
        LorvaraDesignCodeType CodeType { get; }
        /// <summary>
        /// Unlike the constants above, these factors have setters, so one instance can be given
        /// different factors. gamaV keeps separate values for the normal and fire stages.
        /// </summary>
        double gamaM0 { get; set; }
        double gamaM1 { get; set; }
        double gamaS { get; set; }
        double gamaC { get; set; }
        double gamaG { get; set; }
        double gamaQ { get; set; }
        double gamaV_NormalStage { get; set; }
        double gamaV_FireStage { get; set; }

        double GetMaxStudUltimateTensileStrength(bool transverseedRibs);
        double ShearReductionRatio(double shearRatio);
        double CalcMomentCapacity(double sx, double py);
        double GetConcreteSlabEffectiveWidth(double Be, double span, double x_pos, double maxMomentLoc);
        double GetConcreteSlabShearResistance(double effectiveDepth, double meshArea, double conDryDensity, LorvaraConcreteType concreteType,
            double cubeStrength, double cylinderStrength, double gamma_c);
        double CalcShearConnectorReductionFac(double studDia, double studHeight, LorvaraStudType studType, int nr,
            double b0, double deckThk, double deckDepth, bool reentrant, bool perpendicularRibs);
        double Kconc(double t, LorvaraConcreteType concreteType);
        double Kult(double t);
        double GetSecPlasticModulusLimit(double sx, double zx);
        double CalcConcreteShortTermMeanSecantModulus(int slabClass, LorvaraConcreteType slabConcreteType, double cylinderStrength, double concreteDryDensity);
        double ConcreteCapacity(double cubeStrength, double cylinderStrength, double gam_c);
        /// <summary>
        /// Takes the web classification as input, for example one returned by
        /// WebPlasticClassification or WebElasticClassification. The flag asks for the shear
        /// buckling check even when that classification would not call for it.
        /// </summary>
        double VerticalShearResistanceofSteelSection(double py, double shearArea, double thickness, double bucklingDepth, double epsilon, LorvaraSectionClassification webClassification, bool checkShearBucklingAnyway);
        double AxialResistanceofSteelSection(double py, double Ag);

        /// <summary>
        /// The plastic variant takes ypb and the elastic one takes yeb. Only the plastic variant
        /// carries the ref useElasticPro flag, which the implementation can change for the caller
        /// to read back.
        /// </summary>
        LorvaraSectionClassification WebPlasticClassification(LorvaraCrossSectionType sectionType, double h, double tw,
            double epsilon, double bb, double bt, double tft, double tfb,
            double rrt, double rrb, double ypb, double secpy, bool composite, ref bool useElasticPro);

        LorvaraSectionClassification WebElasticClassification(LorvaraCrossSectionType sectionType, double h, double tw,
            double epsilon, double bb, double bt, double tft, double tfb,
            double rrt, double rrb, double yeb, double secpy, bool composite);

        /// <summary>
        /// Failure comes back through the ref flag, so callers should check fail as well as the
        /// returned py. GetEpsilon takes a py such as the one CalcPy returns.
        /// </summary>
        double CalcPy(SteelGrade grade, double thk, ref bool fail);
        double GetEpsilon(double py);
        double GetOutstandElementLimitingFactorOfClass2();
        double GetOutstandElementLimitingFactorOfClass3();
        LorvaraSectionClassification SteelFlangeClassification(bool hotRolledSection, double bf, double tf, double tw, double r, double epsilon);
        /// <summary>
        /// Two overloads: one builds the shear area from thickness and depth, and the other takes
        /// the area Av directly.
        /// </summary>
        double ShearYieldingResistance(double py, double thickness, double depth);
        double ShearYieldingResistance(double py, double Av);
        double CalcElasticBendingResistance(double width, double thickness, double py);

        /// <summary>
        /// Takes no arguments, so the limit depends only on the implementing code.
        /// </summary>
        double GetFullRestraintSpacingLimit();

        // BS5950-3.1 TABLE 10
        double GetFullyRestrainedSpacingLength(double bt, double floorSide1Spacing, double floorSide2Spacing,
           double cellSpacing, double cellWidth, double twt, double pcWeight, double pyt, double bearingWidth,
            LorvaraFullRestraintSpacingLimitOutputBag output);
    }
}
