using System;

namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Floor or roof construction; the integer value is what gets persisted.
    /// </summary>
    enum LorvaraCbxConstructionType
    {
        FLOORBEAM = 0,
        //!< Floor Composite Beam Type 
        ROOFBEAM = 1 //!< Roof Beam Construction Type 
        , FLOOR = FLOORBEAM
    }
}
