namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Horizontal plate stiffeners above (T) and below (B) an opening: present, number of sides,
    /// width, thickness and offset. The beam-wide instance carries the grade and py.
    /// </summary>
    class LorvaraCbxHorizPlateStiff
    {
        internal bool Exist;
        internal bool stifT;
        internal int NoST;
        internal float swt;
        internal float stt;
        internal float sot;
        internal bool stifB;
        internal int NoSB;
        internal float swb;
        internal float stb;
        internal float sob;
        internal string Grade;
        internal float py;
    }
}
