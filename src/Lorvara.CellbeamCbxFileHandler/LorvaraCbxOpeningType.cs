/*
 * Three opening shapes; Closed is the same value as CIRCULAR (0) and Open the same as ELONGATED
 * (2).
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxOpeningType
    {
        CIRCULAR = 0,
        RECTANGULAR = 1,
        ELONGATED = 2
        , Closed = CIRCULAR, Open = ELONGATED
    }
}
