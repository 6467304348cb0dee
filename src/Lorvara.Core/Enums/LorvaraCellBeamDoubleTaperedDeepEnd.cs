/*
 * Deep-end position; all Left aliases equal Support (0) and Right aliases MidSpan (1).
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamDoubleTaperedDeepEnd
    {
        Support,
        MidSpan
        , LEFT = Support, Left = Support, CST_LEFT = Support, RIGHT = MidSpan
        , Right = MidSpan
    }
}
