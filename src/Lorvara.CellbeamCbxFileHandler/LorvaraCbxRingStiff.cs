namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Ring stiffener of the openings: width and thickness in mm, grade and py.
    /// </summary>
    class LorvaraCbxRingStiff
    {
        internal bool Exist;
        internal float Width;
        internal float Thickness;
        internal string Grade;
        internal float py;
    }
}
