namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Says which end of a double tapered beam is the deep end.
    /// </summary>
    public enum LorvaraCellBeamDoubleTaperedDeepEnd
    {
        Support,
        MidSpan
        , Left = Support, CST_LEFT = Support
    }
}
