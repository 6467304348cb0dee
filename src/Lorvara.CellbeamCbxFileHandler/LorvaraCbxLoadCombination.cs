/*
 * Groups one load combination: its PartialSafetyFactorType plus one float factor each for dead,
 * live, snow, super dead, wind down and wind up loads; a default instance has LIMITSTATE and every
 * factor zero.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    struct LorvaraCbxLoadCombination
    {
        internal LorvaraCbxPartialSafetyFactorType PartialSafetyFactorType;
        internal float SafetyPartialDeadFactor;
        internal float SafetyPartialLiveFactor;
        internal float SafetyPartialSnowFactor;
        internal float SafetyPartialSuperDead;
        internal float SafetyPartialWindDownFactor;
        internal float SafetyPartialWindUpFactor;
    }
}
