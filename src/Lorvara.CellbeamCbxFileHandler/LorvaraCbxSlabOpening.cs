/*
 * Describes one slab opening by Length, Width and an X, Y position, with No and Side held as plain
 * ints rather than enums.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    struct LorvaraCbxSlabOpening
    {
        internal float Length;
        internal int No;
        internal int Side;
        internal float Width;
        internal float X;
        internal float Y;

    }
}
