/*
 * Holds an opening's infill stiffener as a fill type, which starts at None, and a thickness, which
 * stays zero until set.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamInfilStiff
    {
        public LorvaraCellBeamInfilStiff()
        {
            InfilType = LorvaraCellBeamWebOpeningInfilType.None;
        }

        public LorvaraCellBeamWebOpeningInfilType InfilType { get; set; }

        public double Thickness { get; set; }
    }
}
