/*
 * Controller for a double prismatic cell beam that takes all its behaviour from the double tapered
 * controller and only swaps the wrapped data object. The base constructor casts that object to
 * LorvaraCellBeamDoubleTaperedGeometryProfile, so it must derive from that type.
 */
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
	[LorvaraObjectVersion("1.0", "")]
	public class LorvaraCellBeamDoublePrismaticGeometryProfileController : LorvaraCellBeamDoubleTaperedGeometryProfileController
	{
		protected override LorvaraCellBeamGeometryProfileBase CreateWrappedObject()
		{
            return new LorvaraCellBeamDoublePrismaticGeometryProfile();
		}

		public LorvaraCellBeamDoublePrismaticGeometryProfileController() : base() {}
	}
}
