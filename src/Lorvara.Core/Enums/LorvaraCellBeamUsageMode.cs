/*
 * Usage mode values: Check is 0 and Design is 1.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamUsageMode
    {
        Check, Design
    }
}
