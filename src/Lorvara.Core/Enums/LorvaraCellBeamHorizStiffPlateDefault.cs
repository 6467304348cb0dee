/*
 * Stiffener plate size codes valued 0 to 17 in the order listed, with None last.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamHorizStiffPlateDefault
    {
        /// <summary>
        /// Each T-W alias equals one listed member, e.g. T10W150_15 is P150x15, value 5, and
        /// T15W300 is P300x25, value 17.
        /// </summary>
        P100x10,
        P100x15,
        P120x10,
        P120x20,
        P150x10,
        P150x15,
        P150x20,
        P180x10,
        P180x15,
        P180x20,
        P200x10,
        P200x20,
        P200x25,
        P220x15,
        P250x15,
        P250x20,
        P250x25,
        P300x25,
        /// <summary>
        /// None takes 18 only because it follows the sizes; inserting a size before it changes its
        /// value.
        /// </summary>
        None
        , T10W100 = P100x10, T10W100_15 = P100x15, T10W120 = P120x10, T10W120_20 = P120x20
        , T10W150 = P150x10, T10W150_15 = P150x15, T10W150_20 = P150x20, T10W180 = P180x10
        , T10W180_15 = P180x15, T10W180_20 = P180x20, T10W200 = P200x10, T10W200_20 = P200x20
        , T10W200_25 = P200x25, T15W220 = P220x15, T15W250 = P250x15, T15W250_20 = P250x20
        , T15W250_25 = P250x25, T15W300 = P300x25
    }
}
