/*
 * Slab opening side 1 or 2, -1 undefined; default 0 names nothing.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraSlabOpeningSide
    {
        UnDefined = -1, Side1 = 1, Side2 = 2
        , Invalid = UnDefined
    }
}
