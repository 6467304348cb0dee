/*
 * Section enums whose aliases reuse members: Additional equals Solid, Output equals Any, and every
 * short LorvaraSecType name equals one long name.
 */
namespace Lorvara.CommonData.Enum
{
    
    public enum LorvaraSecMode { Opening, Solid,Any, Additional = Solid, Output = Any }
    //INPUT SECTION
    public enum LorvaraSecType { LeftSupport, RightSupport, Solid, Centre, LeftEdge, RightEdge,
        SuppSec = LeftSupport, EndSec = RightSupport, RegSec = Solid, CellOp = Centre, CellPl = LeftEdge, CellPr = RightEdge }
   
}
