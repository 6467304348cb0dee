namespace Lorvara.Core.Enums
{
    /// <summary>
    /// How the beam is built in: a floor beam under a continuous slab, an individual (roof) beam,
    /// the slab it carries, its propping and its kind.
    /// </summary>
    public enum LorvaraCellBeamConstructionType
    {
        NONE = 0, NotSpecified = NONE,
        Continuous = 1, Floor = Continuous, Floorbeam = Continuous,
        Individual = 2, Roof = Individual, Roofbeam = Individual, Alone = Individual,
        NoSlab = Individual,
        Precast = Continuous,
        NonComposite = 5, NON_COMPOSITE = NonComposite,
        CCT_End_propped_cell = 6,
        CCT_Unpropped_cell = 7,
        HotRolled = 8,
        PlateGirder = 9
    }
}
