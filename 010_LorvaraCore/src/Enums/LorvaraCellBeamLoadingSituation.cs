namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Members prefixed Ser_ are serviceability loading situations and those prefixed ULS_ are
    /// ultimate cases. The members after them are special cases, with Undefined last.
    /// </summary>
    public enum LorvaraCellBeamLoadingSituation
    {
        Ser_DYNAMIC,
        Ser_ADDITIONAL,
        Ser_DECK_PROP,
        Ser_BEAM_PROP,
        Ser_EDGE_BEAM,
        Ser_CONSTRUCTION,
        Ser_PC_COMPOSITE_CONSTRUCTION,
        Ser_IMPOSED,
        Ser_SNOW,
        Ser_WIND,
        Ser_NORMAL,
        Ser_ALLNORMAL,
        ULS_FENVAVIATorsionShortSideCase1, 
        ULS_FENVAVIATorsionLongSideCase1, 
        ULS_FENVAVIATorsionShortSideCase2, 
        ULS_FENVAVIATorsionLongSideCase2,
        ULS_Cellbeam_PC_ShortSideCase1,
        ULS_Cellbeam_PC_LongSideCase1,        
        ULS_Cellbeam_PC_NonCompositeHollowcoreExecutionStage,
        BalancedMaxLoading, 
        Cellbeam_MinShearDegree,
        Undefined,
        Serviceability = Ser_NORMAL, Factored = BalancedMaxLoading,
        CBLS_None = Undefined, ConstSLSwAdDLatCompositeUnpropAfterHardeningOfConcrete = 100, ConstSLSwAdDLatCompositeUnpropFirstStagePcConLifting = 101,
        ConstULSwAdDEccLatCompositeUnpropAfterHardeningOfConcrete = 102, ConstULSwAdDLatCompositeUnpropAfterHardeningOfConcrete = 103, ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC1Way = 104,
        ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC2Way = 105, ConstULSwAdDLatCompositeUnpropTransBeamNormalToHCBeam = 106, ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan = 107,
        ConstULSwAdDLatCompositeUnpropTransBeamParallelToHCBeam = 108, ConstULSwAdDLatCompositeUnpropTransBeamParallelToSpan = 109, DeadLoad = 110,
        DesignLoadOnBeamNoOccupancyLoad = 111, DesignLoadOnBeamOccupancyLoad = 112, DesignLoadOnBeamSnowLoad = 113,
        DesignLoadOnBeamWindLoad = 114, DesignLoadScaffoldingOnBeamNoOccupancyLoad = 115, DesignLoadUnloadedDeckLiveLoad = 116,
        FullLoad = 117, LoadIncrease = 118, Overview_VMinLoad = 119,
        PartialLoad = 120, ReducedOverview_VMinLoad = 121, ScaffoldingLoad = 122,
        Serviceability = 101, Factored = 100, CBLS_None = Undefined, ConstSLSwAdDLatCompositeUnpropAfterHardeningOfConcrete = 200,
        ConstSLSwAdDLatCompositeUnpropFirstStagePcConLifting = 201, ConstULSwAdDEccLatCompositeUnpropAfterHardeningOfConcrete = 202, ConstULSwAdDLatCompositeUnpropAfterHardeningOfConcrete = 203, ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC1Way = 204,
        ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC2Way = 205, ConstULSwAdDLatCompositeUnpropTransBeamNormalToHCBeam = 206, ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan = 207, ConstULSwAdDLatCompositeUnpropTransBeamParallelToHCBeam = 208,
        ConstULSwAdDLatCompositeUnpropTransBeamParallelToSpan = 209, DeadLoad = 210, DesignLoadOnBeamNoOccupancyLoad = 211, DesignLoadOnBeamOccupancyLoad = 212,
        DesignLoadOnBeamSnowLoad = 213, DesignLoadOnBeamWindLoad = 214, DesignLoadScaffoldingOnBeamNoOccupancyLoad = 215, DesignLoadUnloadedDeckLiveLoad = 216,
        FullLoad = 217, LoadIncrease = 218, Overview_VMinLoad = 219, PartialLoad = 220,
        ReducedOverview_VMinLoad = 221, ScaffoldingLoad = 222,
    }
}
