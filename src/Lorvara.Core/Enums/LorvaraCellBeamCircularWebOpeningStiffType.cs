namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Stiffening of a circular web opening: none, a ring, or an infill plate; the infill values
    /// are those of LorvaraCellBeamWebOpeningInfilType (1 full, 2 left half, 3 top half, 4 right
    /// half, 5 bottom half).
    /// </summary>
    public enum LorvaraCellBeamCircularWebOpeningStiffType
    {
        None = 0, NoInfills = None,
        InfillRigid1 = 1, Full = InfillRigid1, FILLED = InfillRigid1, Solid = InfillRigid1, RatioDefaults = InfillRigid1,
        InfillNonRigid2 = 2, HalfL = InfillNonRigid2,
        InfillNonRigid3 = 3, HalfT = InfillNonRigid3, TopTeeSolid = InfillNonRigid3, SQUARED_TOP = InfillNonRigid3,
        InfillNonRigid4 = 4, HalfR = InfillNonRigid4,
        InfillRigid3 = 5, HalfB = InfillRigid3, BottomTeeSolid = InfillRigid3, SQUARED_BOT = InfillRigid3,
        Ring = 6, FullRing = Ring
    }
}
