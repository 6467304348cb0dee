/*
 * Controller for a double tapered cell beam in which DoubleTaperedDeepEnd decides which of the
 * stored left and right tee depths is the deep one. Overall depths are twice the tee depths and
 * are written to the top and bottom tees alike. Depths and web opening positions are mirrored
 * about mid-length, so they are measured from the nearer end.
 */
using System;
using System.Linq;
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
	public class LorvaraCellBeamDoubleTaperedGeometryProfileController : LorvaraCellBeamTaperedGometryProfileController
	{
		private readonly LorvaraCellBeamDoubleTaperedGeometryProfile m_UnderlyingObject;

		public LorvaraCellBeamDoubleTaperedGeometryProfileController() : base()
		{
			m_UnderlyingObject = (LorvaraCellBeamDoubleTaperedGeometryProfile)m_UnderlyingObjectBase;
		}

        protected override LorvaraCellBeamGeometryProfileBase CreateWrappedObject()
        {
            return new LorvaraCellBeamDoubleTaperedGeometryProfile();
		}

		public LorvaraCellBeamDoubleTaperedDeepEnd DoubleTaperedDeepEnd
		{
			get
			{
				return m_UnderlyingObject.DoubleTaperedDeepEnd;
			}
			set
			{
				if (m_UnderlyingObject.DoubleTaperedDeepEnd != value)
				{
					LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), LorvaraCellBeamDoubleTaperedGeometryProfile.__DoubleTaperedDeepEnd,
						m_UnderlyingObject.DoubleTaperedDeepEnd, value, true);
					m_UnderlyingObject.DoubleTaperedDeepEnd = value;
					// Reapplying the current depths moves the larger one to the new deep end.
					// Example: with top tees 400 left and 250 right, switching to RIGHT calls
					// SetTopSecDepth(250, 400).
					SetTaperedDepth(2 * Math.Min(TopTeeLeftDepth, TopTeeRightDepth), 2 * Math.Max(TopTeeLeftDepth, TopTeeRightDepth));
					Update();
					OnChanged(this, e);
				}
			}
		}
        /// <summary>
        /// Only DOUBLEPRISMATIC and DOUBLETAPERED geometry with a LEFT or RIGHT deep end is
        /// handled; any other case throws NotSupportedException.
        /// </summary>
        public override void GetTaperedDepth(out double shallowDepth, out double deepDepth)
        {

			double leftDepth = TopTeeLeftDepth;
			double rightDepth = TopTeeRightDepth;

			if ((ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLEPRISMATIC ||
				ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLETAPERED) &&
				DoubleTaperedDeepEnd == LorvaraCellBeamDoubleTaperedDeepEnd.LEFT)
			{
				deepDepth = leftDepth * 2;
				shallowDepth = rightDepth * 2;
			}
			else if ((ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLEPRISMATIC ||
				ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLETAPERED) &&
				DoubleTaperedDeepEnd == LorvaraCellBeamDoubleTaperedDeepEnd.RIGHT)
			{
				deepDepth = rightDepth * 2;
				shallowDepth = leftDepth * 2;
            }
            else
            {
				throw new NotSupportedException();
            }
		}

        /// <summary>
        /// A deep end other than LEFT or RIGHT leaves the depths unchanged.
        /// </summary>
        public override void SetTaperedDepth(double shallowDepth, double deepDepth)
        {
			if (DoubleTaperedDeepEnd == LorvaraCellBeamDoubleTaperedDeepEnd.LEFT)
			{
				this.SetTopSecDepth(deepDepth / 2, shallowDepth / 2);
				this.SetBotSecDepth(deepDepth / 2, shallowDepth / 2);
			}
			if (DoubleTaperedDeepEnd == LorvaraCellBeamDoubleTaperedDeepEnd.RIGHT)
			{
				SetTopSecDepth(shallowDepth / 2, deepDepth / 2);
				SetBotSecDepth(shallowDepth / 2, deepDepth / 2);
			}
		}

		public override double GetTopDepthAt(double location)
		{
			// The factor Min(location, Length - location) / (Length / 2) is 0 at either end and 1
			// at mid-length, so depth runs linearly from LeftDepth at both ends to RightDepth in
			// the middle. Example: Length 10000, LeftDepth 400 and RightDepth 250 give 325 at both
			// 2500 and 7500.
			return TopSide.LeftDepth - Math.Min(location, Length - location) / (Length / 2) * (TopSide.LeftDepth - TopSide.RightDepth);

		}
		public override double GetBotDepthAt(double location)
		{
			return BotSide.LeftDepth - Math.Min(location, Length - location) / (Length / 2) * (BotSide.LeftDepth - BotSide.RightDepth);
		}

		#region ILorvaraBeamWebOpenningController

		public override void CalcWebOpeningCoordinates(double disFromLeft, ref double x, ref double y, ref double z, ref double incl_rad, ref double thetaT, ref double thetaB)
		{
			thetaB = this.CalcBottomFlangeAngle();
			thetaT = this.CalcTopFlangeAngle();
			// Flange angles are in degrees; thetaD is their mean converted to radians, and h is
			// the rise over half the span.
			double thetaD = Math.PI * (thetaB + thetaT) / 2.0 /180.0;
			double h = this.Span/2*Math.Tan(thetaD);

			if(h ==0)
            {
				incl_rad =  Math.PI+ Math.Atan(this.Span / 2 / h);
			}
			else if (thetaD <= 0)
            {
				incl_rad = Math.PI+ Math.Atan(this.Span / 2 / h);
			}
            else
            {
				incl_rad = Math.Atan(this.Span / 2 / h);
			}

			x = Math.Min (disFromLeft, this.Length - disFromLeft) * Math.Cos (thetaD);
			y = Math.Min(disFromLeft, this.Length - disFromLeft) * Math.Sin(thetaD);
			z = 0;

            //the following block is particularly designed to correct the coordinates in the db tapered setup with uniformly distributed openings
            if (UniformSpacing)
            {
                // Past mid-length along the flange the angles are mirrored so they slope the other
                // way.
                if (disFromLeft > Length / 2)
                {
                    thetaB = -thetaB;
                    thetaT = -thetaT;
                    incl_rad = Math.PI - incl_rad;
                }
                // Reads the last opening, so the list must not be empty. remainder is how far the
                // gap after the last opening exceeds Spacing. Openings whose horizontal position
                // passes half the span are measured back from the right end less that remainder,
                // with x mirrored to Span - x.
                var lastDth=Length - Openings[Openings.Count - 1].DistanceFromLeft;
                var remainder = lastDth - Spacing;

                if (disFromLeft * Math.Cos(thetaD) > Span / 2)
                {
                    y = (Length - disFromLeft-remainder) * Math.Sin(thetaD);
                    x = (Length - disFromLeft-remainder) * Math.Cos(thetaD);
                    x = Span - x;
                    return;
                }
            }
            else if (disFromLeft * Math.Cos(thetaD) > Span / 2)
            {
                double hx = 0.0;
                double hy = 0.0;
                double hz = 0.0;
                double hincl_rad = 0.0;
                double htT=0.0;
                double htb=0.0;
                // The mirrored distance is evaluated and only its x is used, mirrored to Span - x;
                // y keeps the nearer-end value already computed, and the angles are flipped.
                CalcWebOpeningCoordinates(Length - disFromLeft, ref hx, ref hy, ref hz, ref hincl_rad, ref htT, ref htb);
                x = Span - hx;
                thetaB = -thetaB;
                thetaT = -thetaT;
                incl_rad = Math.PI - incl_rad;
            }
        }

        #endregion
    }

}
