/*
 * Four floor kinds numbered 0 to 3; STEEL shares DECKING's value 0, so the two compare equal.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxFloorType
    {
        DECKING = 0,
        PRECAST = 1,
        SOLID = 2,
        NOSLAB = 3,
        STEEL = DECKING
    }
}
