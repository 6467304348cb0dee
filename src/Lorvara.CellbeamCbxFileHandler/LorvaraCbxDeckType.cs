/*
 * Two deck kinds; Standard and UserDefined are aliases for STANDARD (0) and NONSTANDARD (1).
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxDeckType
    {
        STANDARD = 0,
        NONSTANDARD = 1
        , Standard = STANDARD, UserDefined = NONSTANDARD
    }
}
