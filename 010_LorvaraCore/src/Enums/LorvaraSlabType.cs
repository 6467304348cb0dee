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
        , Deck = Decking, Hollowcore = PCHollowCoreUnit, Beam = PCSolidUnit, Continuous = NoSlab, None = Unkown
    }
}
