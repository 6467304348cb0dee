/*
 * Holds one unit's results as plain settable properties, with UnitIndex tying the entry to its
 * unit and two flags stored alongside.
 */
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    public class LorvaraHorizontalShear
    {
        public int UnitIndex { get; set; }
        public double WebPost_Mel { get; set; }
        public double WebPost_Mh0 { get; set; }
        public double UF_HorizontalShear { get; set; }
        public double WebPost_Vh { get; set; }
        public double WebPost_Vph { get; set; }        
        public bool Ignored { get; set; }
        public bool Nochecked { get; set; }
    }
}
