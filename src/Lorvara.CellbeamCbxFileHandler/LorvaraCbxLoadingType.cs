/*
 * Seven load kinds numbered 0 to 6; Construction has no matching factor field in
 * LorvaraCbxLoadCombination.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxLoadingType
    {
        Dead = 0,
        Live = 1,
        SuperDead = 2,
        Construction = 3,
        Snow = 4,
        WindDown = 5,
        WindUp = 6
    }
}
