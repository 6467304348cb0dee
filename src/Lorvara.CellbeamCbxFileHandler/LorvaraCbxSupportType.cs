namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// End support condition of the beam, stored as its integer value.
    /// </summary>
    enum LorvaraCbxSupportType
    {
        CONTINUOUS = 0,//!< continuous beam
        SIMPLE = 1,//!< simple beam
        CANTILEVER = 2//!< cantilever beam
        , BEAM = SIMPLE
    }
}
