/*
 * Picks composite (0) or non-composite (1) design, so a default value means COMPOSITE.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxDesignType
    {
        COMPOSITE = 0,
        NONCOMPOSITE = 1
    }
}
