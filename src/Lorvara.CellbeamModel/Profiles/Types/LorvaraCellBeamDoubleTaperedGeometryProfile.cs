/*
 * Stored data for double-tapered beams. It adds the deep end to the tapered data, while its
 * controller handles change events and depth updates.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Core.Exceptions;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    /// <summary>
    /// Data of a double-tapered profile, holding which end is deep.
    /// </summary>
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamDoubleTaperedGeometryProfile : LorvaraCellBeamTaperedGometryProfile
    {
        /// <summary>
        /// Plain auto-property with no change event. The controller's setter raises the event and
        /// reapplies the depths to the new deep end.
        /// </summary>
        public LorvaraCellBeamDoubleTaperedDeepEnd DoubleTaperedDeepEnd { get; set; }
        /// <summary>
        /// Name carried by the controller's change event for this property.
        /// </summary>
        public static readonly string __DoubleTaperedDeepEnd = LorvaraReflectProUtil.GetProName<LorvaraCellBeamDoubleTaperedGeometryProfile>(s => s.DoubleTaperedDeepEnd);

        public override LorvaraCellBeamProfileGeometryType ProfileGeometryType { get { return LorvaraCellBeamProfileGeometryType.DOUBLETAPERED; } }
    }

}
