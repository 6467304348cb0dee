namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// A load in kN/m from Location1 (Value1) to Location2 (Value2), in m from the left support.
    /// </summary>
    class LorvaraCbxDistributedLoad : LorvaraCbxLoad
    {
        internal float Value1;
        internal float Value2;
        internal float Location1;
        internal float Location2;

        internal override CbxLoadType GetLoadType()
        {
            return CbxLoadType.Distributed;
        }
    }
}
