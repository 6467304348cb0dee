/*
 * Message kinds valued 0 (LowWarning) to 6 (Other) in listed order, and Undefined at -1.
 */
namespace Lorvara.Core.Validation
{
    using System.Web;

    using Lorvara.Core.Utility;

    public enum LorvaraValidationMessageType
    {
        LowWarning,
        HighWarning,
        Warning,
        ErrorLevel,
        Note,
        Advisory,
        Other,
        Undefined = -1
    }
}
