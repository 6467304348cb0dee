/*
 * Data object for a curved cell beam profile that adds a Radius to the single-segment profile and
 * reports CURVED as its geometry type.
 */
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Core.Base;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
	[LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamCurvedGeometryProfile : LorvaraCellBeamSingleSegmentGeometryProfile        
    {
		public double Radius { get; set; }
		/// <summary>
		/// The name comes from the controller's Radius property, and the controller uses it when
		/// raising radius change events.
		/// </summary>
		public static readonly string __Radius = LorvaraReflectProUtil.GetProName<LorvaraCellBeamCurvedGeometryProfileController>(s => s.Radius);
		public LorvaraCellBeamCurvedGeometryProfile() { }

		public override LorvaraCellBeamProfileGeometryType ProfileGeometryType { get { return LorvaraCellBeamProfileGeometryType.CURVED; } }
	}
}
