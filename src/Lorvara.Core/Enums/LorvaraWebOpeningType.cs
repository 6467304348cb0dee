/*
 * The values -1 to 5 are each held by one distinct opening shape, and every other name is an alias
 * of one of them.
 */
namespace Lorvara.Core.Enums
{
    using System.Web;

    using Lorvara.Core.Utility;

    /// <summary>
    /// Shape of a web opening. Elongated2 and Elongated3 are labelled "Elongated x2" and "Elongated
    /// x3".
    /// </summary>
    public enum LorvaraWebOpeningType
    {
        /// <summary>
        /// Circular is 0, so a default value reads as Circular rather than Unknown.
        /// </summary>
        Circular = 0,
        Rectangular = 1, 
        [LorvaraEnumStringValue("Elongated x2")]
        Elongated2 = 2, 
        [LorvaraEnumStringValue("Elongated x3")]
        Elongated3 = 3,
        Unknown = -1
        , CIRCULAR = Circular, CircularStandard = Circular, RECTANGULAR = Rectangular, ELONGATED = Elongated2
        , Elongated = Elongated2, Elong = Elongated2, TwoCellsElongated = Elongated2, ThreeCellsElongated = Elongated3
        , Elongated3CellElongated = Elongated3, ElongatedRef3 = Elongated3, None = Unknown, Invalid = Unknown
        , Elongated3CellToothed = 4, RoundedCorner = Rectangular, Elongated_Rounded = Elongated3, ElongatedRef6 = Elongated2
        , Partly = 5
    }
}
