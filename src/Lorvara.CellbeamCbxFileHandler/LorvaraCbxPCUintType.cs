/*
 * Four precast unit kinds numbered 0 to 3, so a default value is HOLLOWCORE.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxPCUintType
    {
        HOLLOWCORE = 0,
        HOLLOWCOREWITHTOPPING = 1,
        PLANKS = 2,
        SOLID = 3
    }
}
