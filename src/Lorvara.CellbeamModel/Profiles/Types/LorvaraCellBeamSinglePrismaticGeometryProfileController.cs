/*
 * Controller for a single prismatic cell beam whose parallel flanges rise by SupportOffset over
 * Span.
 */
using System;
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Math;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    [LorvaraObjectVersion("1.0", "")]
	public class LorvaraCellBeamSinglePrismaticGeometryProfileController : LorvaraCellBeamSingleTaperedGeometryProfileController
	{
		protected override LorvaraCellBeamGeometryProfileBase CreateWrappedObject()
		{
            return new LorvaraCellBeamSinglePrismaticGeometryProfile();
		}

		/// <summary>
		/// Example: Span 8000 and SupportOffset 600 give an angle of about 4.29 degrees and a
		/// length of about 8022.5, the straight-line distance between supports.
		/// </summary>
		public override double CalcLength()
		{
			var angle = this.CalcBottomFlangeAngle();
			return Span / Math.Cos(angle * Math.PI / 180);
		}

		public override double CalcBottomFlangeAngle()
		{
			var v = SupportOffset;
			var s = Span;
			return Math.Atan(v / s) * 180 / Math.PI;
		}

		public override double CalcTopFlangeAngle()
		{
			return CalcBottomFlangeAngle();

		}

		public override void CalcWebOpeningCoordinates(double disFromLeft,ref double x, ref  double y, ref double z, ref double incl_rad, ref double thetaT, ref double thetaB)
        {
            thetaB = this.CalcBottomFlangeAngle();
            thetaT = thetaB;
            double thetaD = Math.PI * (thetaB + thetaT) / 2.0 /180.0;
            // Since thetaD is atan(SupportOffset / Span), h equals SupportOffset; a flat beam
            // gives an inclination of π/2, otherwise atan(Span / h).
            double h = Span * Math.Tan(thetaD);

            if (h == 0)
            {
                incl_rad = Math.PI / 2.0;
            }
            else
            {
                incl_rad = Math.Atan(Span / h);
            }

            // x and y split the distance along the sloping flange into its horizontal and vertical
            // parts.
            x = disFromLeft * Math.Cos(thetaD);
            y = disFromLeft * Math.Sin(thetaD);
            z = 0;

        }

    }

}
