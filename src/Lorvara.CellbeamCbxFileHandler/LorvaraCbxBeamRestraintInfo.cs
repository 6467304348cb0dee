/*
 * Holds one restraint point as two floats, its DistanceFromLHS and EffectiveLengthFactor; being a
 * struct, assigning it copies both values.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    struct LorvaraCbxBeamRestraintInfo
    {
        internal float DistanceFromLHS;
        internal float EffectiveLengthFactor;
    }
}
