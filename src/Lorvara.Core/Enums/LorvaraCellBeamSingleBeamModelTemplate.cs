/*
 * Starting templates for a single-beam model, valued 0 (Empty) to 8 (CantileverTapered) in the
 * order listed.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamSingleBeamModelTemplate
    {
        Empty, 
        FloorComposite, 
        FloorNonComposite,
        RoofStandardRafter, 
        RoofCurvedBeam, 
        RoofMonoPitch, 
        RoofDoubleTaper,
        CantileverStandard, 
        CantileverTapered
    }
}
