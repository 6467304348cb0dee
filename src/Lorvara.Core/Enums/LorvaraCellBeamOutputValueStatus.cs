/*
 * Availability state of an output value; Passed is an alias of Available (0).
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamOutputValueStatus
    {
        Available, 
        NotAvailable, 
        NotApplicable, 
        Unknown
        , Passed = Available
    }
}
