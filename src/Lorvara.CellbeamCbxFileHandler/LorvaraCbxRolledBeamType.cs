using System;

namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Rolled section family; ASTM covers sections outside the British and European ranges.
    /// </summary>
    enum LorvaraCbxRolledBeamType
    {
        UB = 0, //!< British Universal Beam
        UC = 1,//!< British Universal Column
        IPE = 2,//!< European Beam
        HE = 3,//!< European Column Type HE
        HD = 4,//!< Euro Column Type HD
        HL = 5,//!< HL Overlength Columns
        ASTM = 6//!< Rest of the World
    }
}
