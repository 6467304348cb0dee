using System;

namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Infill placement at an opening; HALF values name which part of the opening is infilled.
    /// </summary>
    enum LorvaraCbxInfillType
    {
        NONE = 0, /*! No Infill */
        FULL = 1, /*! Full Height Infill*/
        HALFLEFT = 2, /*! Half Height Infills at Left end */
        HALFTOP = 3, /*! Half Height Infills at Top */
        HALFRIGHT = 4, /*! Half Height Infills at Right End */
        HALFBTM = 5 /*! Half Height Infills at the Bottom */
    }
}
