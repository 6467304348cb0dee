namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// An additional load on the beam: its number in the file, its load category, and whether it
    /// is a point or a distributed load.
    /// </summary>
    abstract class LorvaraCbxLoad
    {
        internal enum CbxLoadType
        {
            Point,
            Distributed
        }

        internal int Num;
        internal LorvaraCbxLoadingType LoadingType;

        internal abstract CbxLoadType GetLoadType();
    }
}
