namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// How shear connectors per row are chosen.
    /// </summary>
    public enum LorvaraFenvaviaDepthStyle
    {
        MaxX = 0, // maximum shear resists
        FixedX = 1 // fixed number of shear connectors per row
        , FixedL = MaxX
    }
}
