/*
 * Gives one read-only view of the beam, slab, deck, stud, load and design settings that a
 * calculation reads, plus queries that give section data by location. Every property here has only
 * a getter, whereas the section objects from At and InputSections have setters, so any change to
 * input during a run goes through those section objects. SA exposes the analysis interface, whose
 * ReBuildAnaModel takes the same section array type that InputSections returns. This lets a caller
 * take the sections from this service and pass them straight to the analysis model.
 */
using System;
using Lorvara.CommonData.Output;
using Lorvara.Core.Model;
using Lorvara.Core.Output;
using Lorvara.Core.Enums;
using Lorvara.CommonData;
using Lorvara.CommonData.Engine;

namespace Lorvara.CommonData.Engine
{
    public interface ILorvaraInputQueryService
    {

        ILorvaraDesignCodeBase DesignCode { get; }
        LorvaraECAnnexType ECAnnexType { get; }
        double BeamLength { get; }
        bool Cantilever { get; }
        double Span { get; }
        LorvaraCellBeamSingleBeamModelType ModelBeamType { get; }

        double lLoadratio { get; }
        double SlabAlphaLong { get; }

        double SlabAlphaShort { get; }
        LorvaraConcreteType SlabConcreteType { get; }
        double ConcreteDryDensity { get; }
        double CubeStrength { get; }
        double CylinderStrength { get; }
        bool DPside1 { get; }
        bool DPside2 { get; }
        double CellSpacing { get; }
        /// <summary>
        /// This getter has the same name as the settable CellDepth on each section, but the two are
        /// separate properties that nothing here ties together.
        /// </summary>
        double CellDepth { get; }
        double DeckOverallDepthExcludingCrestStiffener { get; }
        double DeckOverallDepthIncludingCrestStiffener { get; }

        LorvaraSlabType SlabType { get; }
        LorvaraMeshLocation SlabMeshLocation { get; }
        bool IsDeckDeep { get; }
        double DeckTroughSpacing { get; }
        double DeckCrestWidth { get; }
        double DeckTroughWidth { get; }
        double DeckSheetThickness { get; }
        bool EdgeElement { get; }
        LorvaraDesignSituation DesignStage { get; }
        bool CompsoiteConstructionStage { get; }
        bool CompositeDesign { get; }
        LorvaraCompsiteActionType CollectionCompsiteActionType { get; }
        double PrecastBearingLength { get; }

        double PrecastHollowUnitWidth { get; }
        double PCUBarDia { get; }
        bool PrimaryBeam { get; }
        bool BeamProped { get; }
        double DeckYieldingStrength { get; }
        double PrecastConcreteInfillWidth { get; }

        double FloorSide1Spacing { get; }
        double FloorSide2Spacing { get; }
        ILorvaraCellEngineSlabOpenings[] SlabOpenings { get; }
        double SlabDepthAboveTopFlange { get; }
        double MeshArea { get; }
        double PCUMeshArea { get; }
        double MeshPy { get; }
        double PCUReinfYield { get; }
        bool DeckContinuous { get; }
        bool IncludeDeckAsReinf { get; }
        bool FENVAVIAStudded { get; }

        double OverAllSlabDepth { get; }

        bool DeckProped { get; }
        bool ConsiderAsRoof { get; }

        /// <summary>
        /// This int has the same type as the loadcomb and loadCombinationIndex parameters of
        /// Analyse, CalcMcr and the _V10 queries on the analysis interface.
        /// </summary>
        int LoadCombinationIndex { get; }
        LorvaraCellBeamProfileGeometryType ProfileType { get; }
        bool UDLLoadOnlyOnBeam { get; }
        double lLoadNFL { get; }

        double DefLmti { get; }
        double Precamber { get; }
        bool IsCBXDataFrom3rdParty { get; }
        double ConcreteWetDensity { get; }
        LorvaraLimitState LimitState { get; }
        LorvaraCellEnginedesignSLSSubStage SLSSubStage { get; }
        bool EnPlugType { get; }
        bool DeckVoidsFilled { get; }

        bool FireDesign { get; }
        /// <summary>
        /// Through SA the same service that supplies the settings also supplies the analysis model.
        /// A caller can therefore rebuild that model from InputSections and analyse it without a
        /// second reference.
        /// </summary>
        ILorvaraCellEngineStructuralAnalaysisInterface SA { get; }
        ILorvaraBeamRestraintDetailsBase Restraints { get; }

        double PrecastUnitDepth { get; }
        bool PCSolidUnitGroutedJoints { get; }
        bool UseOldVierendeelMethod { get; }
        bool UseOldLTBMethod { get; }
        bool UseOldDefMethod { get; }
        LorvaraCellBeamLoadingSituation LoadingSituation { get; }


        /// <summary>
        /// StudSpacing, StudNumberPerTroughOrGroup and ZoneLength are arrays. This interface does
        /// not require them to have the same length.
        /// </summary>
        double[] StudSpacing { get; }
        double[] StudNumberPerTroughOrGroup { get; }
        double StudDia { get; }
        double UltimateTensileStrength { get; }
        double StudHeight { get; }
        LorvaraStudType StudType { get; }
        LorvaraCellBeamHiltiStudType HiltiType { get; }
        double[] ZoneLength { get; }
        /// <summary>
        /// At returns a whole section object for a double location, while DepthTopAt and DepthBotAt
        /// return just one depth for a location.
        /// </summary>
        ILorvaraInputQuerySec At(double loc);
        double DepthTopAt(double loc);
        double DepthBotAt(double loc);
        ILorvaraInputQuerySec[] InputSections { get; }
    }
}
