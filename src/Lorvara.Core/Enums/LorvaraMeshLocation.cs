/*
 * Mesh position relative to stud heads; the rib-named aliases equal the same two values.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraMeshLocation
    {
        AboveStudHead, BelowStudHead
        , ABOVE_RIB = AboveStudHead, BELOW_RIB = BelowStudHead
    }
}
