namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Concrete density class; values 0 and 1 are written to file.
    /// </summary>
    enum LorvaraCbxConcreteType
    {
        NWC = 0, /* Normal weight concrete */
        LWC = 1  /* Light weight concrete */
        , Normal = NWC, LightWeight = LWC
    }
}
