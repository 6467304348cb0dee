/*
 * Precast slab kinds: HollowCore is 0 and Solid is 1.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraPCSlabType
    {
        HollowCore,
        Solid
    }
}
