namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Limit on the number of shear connectors at the interface.
    /// </summary>
    public enum LorvaraFenvaviaInterfaceConstruction
    {
        NoXLimit = 0, //!< no limitation in number of shear connectors
        SmallXLimit = 1, //!< small number of shear connectors
        BigXlimit = 2 //!< high number of shear connectors
        , LightInfill = NoXLimit
    }
}
