namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Section family of the beam; the numeric values are what the file stores.
    /// </summary>
    enum LorvaraCbxBeamType
    {
        STANDARD = 0, // ! standard beam
        RIBBON = 1,   //! ribbon beam
        NONSTANDARD = 2,   //! nonstandard beam
        TAPERED = 3   //! tapered beam
        , STANDARDS = STANDARD
    }
}
