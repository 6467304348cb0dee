/*
 * Check categories from DimCheck 0 to Other 3 in listed order.
 */
namespace Lorvara.Core.Validation
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraValidationCheckType
    {
        DimCheck = 0,
        CodeCheck,
        GeometryCheck,
        Other
    }
}
