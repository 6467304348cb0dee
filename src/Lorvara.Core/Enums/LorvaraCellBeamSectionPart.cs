/*
 * Part of a section, Top, Bottom or Full; all three aliases equal Full (2).
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamSectionPart
    {
        Top, 
        Bottom, 
        Full
        , Both = Full, WholeBeam = Full, WeakAxis = Full
    }
}
