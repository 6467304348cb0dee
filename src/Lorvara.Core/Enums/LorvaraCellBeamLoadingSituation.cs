/*
 * Names the loading situations a beam is checked under. The first twenty-two members take implicit
 * values 0 to 21 in declaration order, so inserting or moving one renumbers every later implicit
 * member, Undefined included. The rest have explicit values, 100, 101 and 200 to 222, which cannot
 * collide with that range. CBLS_None is the only alias, sharing 21 with Undefined, so converting
 * 21 to text may give either name.
 */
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
        /// <summary>
        /// Ser_DYNAMIC is 0, so default(LorvaraCellBeamLoadingSituation) is this serviceability
        /// case rather than Undefined.
        /// </summary>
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
        /// <summary>
        /// The four FENVAVIA torsion cases take 12 to 15, alternating short and long side within
        /// each case number.
        /// </summary>
        ULS_FENVAVIATorsionShortSideCase1, 
        ULS_FENVAVIATorsionLongSideCase1, 
        ULS_FENVAVIATorsionShortSideCase2, 
        ULS_FENVAVIATorsionLongSideCase2,
        ULS_Cellbeam_PC_ShortSideCase1,
        ULS_Cellbeam_PC_LongSideCase1,        
        ULS_Cellbeam_PC_NonCompositeHollowcoreExecutionStage,
        BalancedMaxLoading, 
        Cellbeam_MinShearDegree,
        /// <summary>
        /// Undefined is 21 only because twenty-one implicit members precede it; adding one above it
        /// would move it, and CBLS_None with it, to 22.
        /// </summary>
        Undefined,
        /// <summary>
        /// Factored (100) is declared after Serviceability (101), but both values are explicit, so
        /// their order in the list does not change them.
        /// </summary>
        Serviceability = 101, Factored = 100, CBLS_None = Undefined, ConstSLSwAdDLatCompositeUnpropAfterHardeningOfConcrete = 200,
        ConstSLSwAdDLatCompositeUnpropFirstStagePcConLifting = 201, ConstULSwAdDEccLatCompositeUnpropAfterHardeningOfConcrete = 202, ConstULSwAdDLatCompositeUnpropAfterHardeningOfConcrete = 203, ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC1Way = 204,
        ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC2Way = 205, ConstULSwAdDLatCompositeUnpropTransBeamNormalToHCBeam = 206, ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan = 207, ConstULSwAdDLatCompositeUnpropTransBeamParallelToHCBeam = 208,
        ConstULSwAdDLatCompositeUnpropTransBeamParallelToSpan = 209, DeadLoad = 210, DesignLoadOnBeamNoOccupancyLoad = 211, DesignLoadOnBeamOccupancyLoad = 212,
        DesignLoadOnBeamSnowLoad = 213, DesignLoadOnBeamWindLoad = 214, DesignLoadScaffoldingOnBeamNoOccupancyLoad = 215, DesignLoadUnloadedDeckLiveLoad = 216,
        FullLoad = 217, LoadIncrease = 218, Overview_VMinLoad = 219, PartialLoad = 220,
        ReducedOverview_VMinLoad = 221, ScaffoldingLoad = 222,
    }
}
