/*
 * Per-cross-section engineering data read by the design checks. It covers strengths, moduli and
 * epsilon values for the top and bottom tees, flanges, webs, web posts, infill and ring stiffeners
 * and horizontal parts, plus classifications, effective and gross areas, axial and shear
 * capacities, and moment capacities. Most members are read-only, while check results such as
 * shears and utilisation factors are settable so they can be written back. It extends
 * ILorvaraInputQuerySec and links to other sections through Previous and Next. It also reaches the
 * design code through DesignCode, property sets for the top, bottom and full section, fire
 * temperatures and structural analysis data.
 */
using Lorvara.CommonData.Output;
using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    public interface ILorvaraEngSecData : ILorvaraInputQuerySec
    {
        /// <summary>
        /// Both are settable references of this same interface, so sections can be chained and a
        /// section can reach the ones linked to it.
        /// </summary>
        ILorvaraEngSecData Previous { get; set; }
        ILorvaraEngSecData Next { get; set; }
        double TopSecPy { get; }
        double TopWebPostSecPy { get; }
        double BotSecPy { get; }
        double BotWebPostSecPy { get; }
        double TopWebPostSecEm { get; }
        double BotWebPostSecEm { get; }
        double TopSecEpsilon { get; }
        double BotSecEpsilon { get; }
        double TopSecFlangePy { get; }
        double TopSecWebPy { get; }
        double TopSecFlangeEm { get; }
        double TopSecWebEm { get; }
        double SecEpsilon { get; }
        /// <summary>
        /// Gives access to code-dependent calculations such as CalcPy, GetEpsilon and the web and
        /// flange classifications from within a section.
        /// </summary>
        ILorvaraDesignCodeBase DesignCode { get; }
        double Secpy { get; }
        double InfilStifEm { get; }
        double BotSecFlangeEm { get; }
        double BotSecFlangePy { get; }
        double BotSecWebEm { get; }
        double BotSecWebPy { get; }
        double InfilStiffPy { get; }
        double TopSecNetDepth { get; }
        double TopInfilStiffDepth { get; }
       	double BotSecNetDepth { get; }
        /// <summary>
        /// These four classifications are read-only, while CompositeTopFlangeClass below can also
        /// be set.
        /// </summary>
        LorvaraSectionClassification SteelWebClass { get; }
        LorvaraSectionClassification CompositeWebClass { get; }
        LorvaraSectionClassification SteelTopFlangeClass { get; }
        LorvaraSectionClassification SteelBotFlangeClass { get; }
        bool FireDesign { get; }
        double RingStiffPy { get; }
        double RingStifEm { get; }
        double InfilStiffEpsilon { get; }
        LorvaraDesignSituation DesignSituation { get; }
        LorvaraLimitState LimitState { get; }
        double SlabAlphaLong { get; }
        double Dc { get; } // the width of transformed/compressed concrete portion in the structural Tee
        double SlabDepthAboveTopFlange { get; }
        /// <summary>
        /// VRc through Vencb are settable, unlike most members, so values computed during checks
        /// can be stored on the section.
        /// </summary>
        double VRc { get; set; }
        double Venc { get; set; }
        double UFVierendeelb { get; set; }
        double UFVierendeelt { get; set; }	// utilization factor due to web opening T
        double vVierendeelTop { get; set; }
        double vVierendeelBtm { get; set; }
        double UF_btm { get; set; }
        double UF_top { get; set; }
        double Vti { get; set; }
        double Vbi { get; set; }
        double Venct { get; set; }
        double Vencb { get; set; }

        double RingStiffEpsilon { get; }
        double EffectiveTopHorizWidth { get; }
        double HorizTopPy { get; }
        double TopHorizEm { get; }
        double TopHorizEpsilon { get; }
        double EffectiveBotHorizWidth { get; }
        double BotHorizPy { get; }
        double BotHorizEm { get; }
        double BotHorizEpsilon { get; }

        /// <summary>
        /// Sets / Gets the top flange classification of steel + composite deck. (Can be delegated in the future?)
        /// </summary>
        LorvaraSectionClassification CompositeTopFlangeClass { get; set; }
        bool CompositeDesignCollection { get; }
        LorvaraCellBeamSingleBeamModelType ModelBeamType { get; }
        LorvaraECAnnexType ECAnnexType { get; }
        LorvaraSlabType SlabType { get; }
        double hp { get; }
        int Na { get; }
        double Rq { get; }
        double TopSecEm { get; }
        double SecEm { get; }
        double BotSecEm { get; }
        /// <summary>
        /// Settable holder of the temperature values defined by ILorvaraCellEngineSectionFireData.
        /// </summary>
        ILorvaraCellEngineSectionFireData SecFireData { get; set; }
        double Rcx { get; }
        double Xc { get; }
        double xeb { get; }
        double xet { get; }
        /// <summary>
        /// Elastic properties come as three sets (bottom, top and full), while plastic properties
        /// come only for the full section.
        /// </summary>
        ILorvaraCellEngineSectionElasticProperty BotElasticPro { get; }
        ILorvaraCellEngineSectionElasticProperty TopElasticPro { get; }
        ILorvaraCellEngineSectionElasticProperty FullElasticPro { get; }
        ILorvaraCellEngineSectionPlasticProperty FullPlasticPro { get; }
        double TopSecAxialForceFromAxialForce { get; }
        double TopSecAxialForceFromBending { get; }
        double BotSecAxialForceFromAxialForce { get; }
        double BotSecAxialForceFromBending { get; }
        LorvaraSecCompositeLevel SecCompositeLevel { get; }
        double SecEccentricity { get; }
        double TopEffectiveATee { get; }
        double TopEffectiveAFullTee { get; }
        double TopFlangeEffectiveArea { get; }
        double TopRootArea { get; }
        double BotEffectiveATee { get; }
        double BotEffectiveAFullTee { get; }
        double BotFlangeEffectiveArea { get; }
        double BotRootArea { get; }
        double TopGrossATee { get; }
        double BotGrossATee { get; }
        double TopSecVerticalShearRes { get; }
        double BotSecVerticalShearRes { get; }
        double BucklingParameter { get; }
        bool DoublySymmetric { get; }
        /// <summary>
        /// The top and bottom variants take an applied shear and also return rhoV through an out
        /// parameter. GetReducedAxialCap instead takes a flag choosing the full web depth and
        /// returns only the capacity.
        /// </summary>
        double GetTopReducedAxialCap(double vti, out double rhoV);
        double GetBotReducedAxialCap(double vbi, out double rhoV);
        double GetReducedAxialCap(double vVi, bool fullWebDepth);
        bool Ignore { get; set; }
        double TopAppliedHorizontalShear { get; }
        double BotAppliedHorizontalShear { get; }
        double N_qRd { get; set; }
        double PlugCompoPlasticMomCap { get; set; }
        double AppliedTopSecWebVerticalShear { get; }
        double AppliedBotSecWebVerticalShear { get; }
        double PureEffectiveFlangesAxialCap { get; }
        double FullSecPureEffectiveAxialCap { get; }
        double ElasticMomentCap { get; }
        double PlasticMomentCap { get; }
        /// <summary>
        /// Both take the web thickness as an argument instead of reading it from the section.
        /// </summary>
        double EffectiveBotHorizThk(double webthk);
        double EffectiveTopHorizThk(double webthk);
        double TopPureGrossAxialCap { get; }
        double BotPureGrossAxialCap { get; }
        double MinDisToAdjOpening { get; }
        double TopPureEffectiveAxialCap { get; }
        double BotPureEffectiveAxialCap { get; }
        double PureEffectiveAxialCap { get; }
        /// <summary>
        /// Settable holder of ILorvaraEngSecSA, the type that GetSAData and GetSLSSAData on
        /// ILorvaraStructuralAnalysisOutput return.
        /// </summary>
        ILorvaraEngSecSA SAData { get; set; }
        bool IsElongated();

        /// <summary>
        /// Effective slab width
        /// </summary>
        double SlabBeff { get; set; }

        /// <summary>
        /// Cell Equilivent rectangle width of a cell beam
        /// </summary>
        double CellEquivalentRecLength { get; }

        /// <summary>
        /// VsupMin and MinShearEffectFlag also appear on ILorvaraEngModelData, here per section and
        /// there for the model.
        /// </summary>
        double VsupMin { get;}

        bool MinShearEffectFlag { get;  }

        /// <summary>
        /// Total number of studs in half span of the beam when the stud spacing is assmed smeared throughout
        /// </summary>
        double DcComp { get; }

        /// <summary>
        /// Settable, so the output object for this section can be attached or replaced after the
        /// section is created.
        /// </summary>
        LorvaraCrossSecOutput SecOutput { get; set; }
    }
}
