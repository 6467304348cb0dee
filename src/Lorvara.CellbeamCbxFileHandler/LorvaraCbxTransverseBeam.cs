/*
 * Records one transverse beam's Mass, its X position and its Side as a LorvaraCbxSides value.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    struct LorvaraCbxTransverseBeam
    {
        internal float Mass;
        internal LorvaraCbxSides Side;
        internal float X;
    }
}
