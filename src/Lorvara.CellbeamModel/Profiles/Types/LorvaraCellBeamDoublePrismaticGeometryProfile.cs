/*
 * Stored data for double-prismatic beams. It keeps all the double-tapered data, including the deep
 * end, and only changes the geometry type it reports.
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
    /// Double-tapered data flagged as DOUBLEPRISMATIC.
    /// </summary>
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamDoublePrismaticGeometryProfile : LorvaraCellBeamDoubleTaperedGeometryProfile
    {
        /// <summary>
        /// The double-tapered controller's depth lookup accepts this value as well as
        /// DOUBLETAPERED.
        /// </summary>
        public override LorvaraCellBeamProfileGeometryType ProfileGeometryType { get { return LorvaraCellBeamProfileGeometryType.DOUBLEPRISMATIC; } }
    }
}
