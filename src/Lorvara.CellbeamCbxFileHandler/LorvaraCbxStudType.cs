namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Shear connector make, stored as 0 or 1.
    /// </summary>
    enum LorvaraCbxStudType
    {
        NELSON = 0, /* Nelson type shear connector */
        HVB = 1/* HVB type shear connector */
    }
}
