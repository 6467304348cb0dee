/*
 * Holds a ring stiffener's thickness and width, which the circular opening updates through
 * UpdateData.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamRingStiff
    {
        public double Thickness { get; set; }

        public double Width { get; set; }
    }
}
