/*
 * Side choice ONE 0, TWO 1, BOTH 2; LorvaraCbxTransverseBeam.Side is typed with it.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxSides
    {
        ONE = 0,
        TWO = 1,
        BOTH = 2
    }
}
