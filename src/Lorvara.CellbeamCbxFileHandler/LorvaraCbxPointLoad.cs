namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// A point load in kN at Location in m from the left support.
    /// </summary>
    class LorvaraCbxPointLoad : LorvaraCbxLoad
    {
        internal float Value;
        internal float Location;

        internal override CbxLoadType GetLoadType()
        {
            return CbxLoadType.Point;
        }
    }
}
