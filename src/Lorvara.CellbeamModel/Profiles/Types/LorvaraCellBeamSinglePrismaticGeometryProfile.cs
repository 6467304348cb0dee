/*
 * Stored data for single-prismatic beams. It keeps the single-tapered data unchanged, and its
 * controller derives slope and length from the support offset and span.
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
    /// Single-tapered data flagged as SINGLEPRISMATIC.
    /// </summary>
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamSinglePrismaticGeometryProfile : LorvaraCellBeamSingleTaperedGeometryProfile
        
    {
        /// <summary>
        /// Read in place of the inherited single-tapered value.
        /// </summary>
        public override LorvaraCellBeamProfileGeometryType ProfileGeometryType { get { return LorvaraCellBeamProfileGeometryType.SINGLEPRISMATIC; } }
    }
}
