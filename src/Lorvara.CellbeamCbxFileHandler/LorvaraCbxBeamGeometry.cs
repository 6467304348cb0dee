namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Beam profile shape along the span, stored as its integer value in design files.
    /// </summary>
    enum LorvaraCbxBeamGeometry
    {
        PRISMATIC = 0,
        SINGLETAPER = 1, //! single - tapered beam
        DOUBLETAPER = 2, //! double - tapered beam
        CURVED = 3//! curved beam
    }
}
