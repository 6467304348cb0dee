/*
 * Names the slab type. The values -1 and 0 to 10 are each held by one distinct type, and only 0 to
 * 4 carry a label. The remaining names are aliases, so parsing any of them gives its target's
 * value, while writing a value as text may give any name that shares it; for example, None reads
 * as -1 and Continuous as 4.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Slab construction over the beam. Members are given explicit values so stored data keeps its
    /// meaning, and Unkown is -1.
    /// </summary>
    public enum LorvaraSlabType
    {
        /// <summary>
        /// Decking is 0, so default(LorvaraSlabType) is a steel deck slab, not Unkown.
        /// </summary>
        [LorvaraEnumStringValue("Steel Deck")]
        Decking = 0,
        [LorvaraEnumStringValue("Solid Slab")]
        Solid = 1,
        [LorvaraEnumStringValue("Precast Solid Unit")]
        PCSolidUnit = 2,
        [LorvaraEnumStringValue("Precast Hollowcore Unit")]
        PCHollowCoreUnit = 3,
        [LorvaraEnumStringValue("No Slab")]
        NoSlab = 4,
        Unkown = -1
        , Deck = Decking, ConcreteDecking = Decking, ST_ConcreteDecking = Decking, DeckSlab = Decking
        , DecingSlab = Decking, LORVARA_DECKING_SLAB = Decking, ConcreteSlabOnDeckingShearConnection = Decking, SolidSlab = Solid
        , SolidConcreteSlab = Solid, InSitu = Solid, SolidPrecast = PCSolidUnit, PrecastSolid = PCSolidUnit
        , SolidPU = PCSolidUnit, SolidPUConcreteSlab = PCSolidUnit, Hollowcore = PCHollowCoreUnit, HollowCore = PCHollowCoreUnit
        , HollowCoreUnit = PCHollowCoreUnit, HollowCorePrecast = PCHollowCoreUnit, HollowCoreConcreteSlab = PCHollowCoreUnit, PrecastHCWithTop = PCHollowCoreUnit
        , LORVARA_HOLLOWCORE_SLAB = PCHollowCoreUnit, None = Unkown, Continuous = NoSlab, Beam = PCSolidUnit
        , Precast = PCSolidUnit, PrecastUnit = PCSolidUnit, ST_Hyntd = 10
        , OneWay = PCHollowCoreUnit, ComBeam = 5, FullTrough = 6, Trough = 7
        , Tightfix = 8, Standard = 9
    }
}
