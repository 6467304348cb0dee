namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Design code used for checks; values are persisted, so do not renumber them.
    /// </summary>
    enum LorvaraCbxDesignCodeType
    {
        BS5950 = 0, /* British Standard BS5950 */
        EC3_EC4 = 1 /* Eurocode 3 & 4 */
    }
}
