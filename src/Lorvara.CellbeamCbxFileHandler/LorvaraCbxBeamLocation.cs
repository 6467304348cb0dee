/*
 * Two beam locations, INTERNAL (0) and EDGE (1); MIDBAY is another name for 0, so it equals
 * INTERNAL.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxBeamLocation
    {
        INTERNAL = 0,
        EDGE = 1
        , MIDBAY = INTERNAL
    }
}
