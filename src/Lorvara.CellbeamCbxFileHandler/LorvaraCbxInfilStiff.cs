namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Infill plate of an opening (type and thickness); the beam-wide instance carries the grade
    /// and py.
    /// </summary>
    class LorvaraCbxInfilStiff
    {
        internal LorvaraCbxInfillType infil_Type;
        internal float t;
        internal string grade;
        internal float py;
    }
}
