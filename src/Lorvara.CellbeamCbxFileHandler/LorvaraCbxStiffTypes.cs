namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Values are explicit and not contiguous; keep them, since they may be read back from saved
    /// files.
    /// </summary>
    enum LorvaraCbxStiffTypes
    {
        None = 0, /*! do not use stiffener */
        WELDTEE = 8, /*! use weld TEE */
        HORIZPLATE = 7, /*! use horizontal plate */
        RING = 6 /*! use ring stiffener */
        , NONE = None
    }
}
