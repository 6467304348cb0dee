namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Top flange restraint; PARTIAL uses restraint points along the span.
    /// </summary>
    enum LorvaraCbxRestraintType
    {
        NONE = 0,//!< Unrestrained at top for the length of the beam
        PARTIAL = 1,//!< Restrained at top in one or more sections along the length
        FULL = 2//!< Full restrained along the full length
        , OFF = NONE
    }
}
