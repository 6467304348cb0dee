namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Welded tee stiffener: the rolled section it is cut from (type and table index), grade, py
    /// and its dimensions h, bf, tf, tw and root radius rr in mm.
    /// </summary>
    class LorvaraCbxWeldedTeeStiff
    {
        internal bool Exist;
        internal LorvaraCbxRolledBeamType RolledBeamType;
        internal int indexSec;
        internal string Grade;
        internal float py;
        internal float h;
        internal float bf;
        internal float tf;
        internal float tw;
        internal float rr;
    }
}
