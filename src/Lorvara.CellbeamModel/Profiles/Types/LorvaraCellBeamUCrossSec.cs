/*
 * Cell beam cross-section that adds nothing to LorvaraUniversalShapeCrossSection and only calls
 * its constructor.
 */
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    public class LorvaraCellBeamUCrossSec : LorvaraUniversalShapeCrossSection
    {
        public LorvaraCellBeamUCrossSec() : base()
        { 
        }
    }
}
