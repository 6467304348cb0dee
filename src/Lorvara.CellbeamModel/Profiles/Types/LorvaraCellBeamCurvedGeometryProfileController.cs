/*
 * Controller for a curved cell beam that validates radius and span changes, applies them to the
 * wrapped curved profile and derives curved geometry from them. The base constructor obtains the
 * wrapped object from CreateWrappedObject, and this class keeps a typed reference to it. Each
 * geometry calculation first reduces Radius by half the section depth, taken as the sum of the
 * bottom and top tee depths at the left end. It then hands that radius, Span and SupportOffset to
 * LorvaraCellBeamMath.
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
	public class LorvaraCellBeamCurvedGeometryProfileController : LorvaraCellBeamSingleSegmentGeometryProfileController
	{
		private readonly LorvaraCellBeamCurvedGeometryProfile m_UnderlyingObject;

		public LorvaraCellBeamCurvedGeometryProfileController() : base()
		{
			// The cast succeeds because CreateWrappedObject below, called from the base
			// constructor, returns a LorvaraCellBeamCurvedGeometryProfile.
			this.m_UnderlyingObject = (LorvaraCellBeamCurvedGeometryProfile)m_UnderlyingObjectBase;
		}

        protected override LorvaraCellBeamGeometryProfileBase CreateWrappedObject()
        {
            return new LorvaraCellBeamCurvedGeometryProfile();
		}

        public override double Span
        {
            get
            {
                return base.Span;
            }
            set
            {
                if (Radius <= 0) //to avoid the error in setting negative radius
                {
                    Radius = value;
                }
                double oldValue = this.Span;
                // Only a LorvaraCellBeamCurvedGeometeryException restores the previous span before
                // rethrowing; any other exception propagates without restoring it.
                try
                {
                    base.Span = value;
                }
                catch (LorvaraCellBeamCurvedGeometeryException ex)
                {
                    base.Span = oldValue;
                    throw ex;
                }
            }
        }

		public double Radius
		{
			get
			{
				return this.m_UnderlyingObject.Radius;
			}
			set
			{
				if (this.m_UnderlyingObject.Radius != value)
				{
					// A zero or negative radius is rejected before anything is changed.
					if (value <= 0)
					{
						throw new LorvaraCellBeamCurvedGeometeryException("The curve radius must be larger than zero.");
                    }

                    double oldValue = this.m_UnderlyingObject.Radius;
                    // If setting the radius or the following Update fails for any reason, the old
                    // radius is restored and Update run again before rethrowing. The change event
                    // is raised only after a successful update.
                    try
                    {
						this.m_UnderlyingObject.Radius = value;
						Update();
					}
                    catch (Exception)
                    {
                        this.m_UnderlyingObject.Radius = oldValue;
						Update();
                        throw;
                    }

                    LorvaraChangeEventArgs e = new LorvaraCellBeamChangeEventArgs(GetType(), LorvaraCellBeamCurvedGeometryProfile.__Radius,
						oldValue, value,true);
					this.OnChanged(this, e);
				}
			}
		}


        public override double CalcLength()
        {
            double hs = BotTeeLeftDepth + TopTeeLeftDepth;
            // Example: Radius 20000 with tee depths 300 and 300 gives hs = 600 and r = 19700, the
            // radius at mid-depth.
            double r = Radius - hs / 2;
            double L1 = 0;
            double z1 = 0;
            double phi1 = 0;
            double L0 = Span;
            double d2 = SupportOffset;
            // L0 is a local copy of Span passed by reference, so Span itself is not altered; of
            // the outputs, only L1 is returned here.
            LorvaraCellBeamMath.calc_rise(r, d2, ref L0, ref z1, ref phi1, ref L1);
            return L1;
        }

        public double GetCurvedRise()
        {
            double hs = BotTeeLeftDepth + TopTeeLeftDepth;
            double R = Radius - hs / 2;
            double L1=0;
            double z1=0;
            double phi1=0;
            double L0 = Span;
            double d2 = SupportOffset;

            LorvaraCellBeamMath.calc_rise(R,d2, ref L0, ref  z1, ref  phi1, ref  L1);
            return z1;
        }

        public double GetCurvedRise1()
        {
            double hs = BotTeeLeftDepth + TopTeeLeftDepth;
            double R = Radius - hs / 2;
            double z1 = 0;
            double phi1 = 0;
            LorvaraCellBeamMath.CalcRise1(hs, R, SupportOffset, Span, ref  z1, ref  phi1);
            return z1;
        }

        public double GetCurvedSpan1()
        {
            double hs = BotTeeLeftDepth + TopTeeLeftDepth;
            double R = Radius - hs / 2;
            double z1 = 0;
            double phi1 = 0;
            // Same call as GetCurvedRise1, but the phi1 output is returned instead of z1.
            LorvaraCellBeamMath.CalcRise1(hs, R, SupportOffset, Span, ref z1, ref phi1);
            return phi1;
        }

		/// <summary>
		/// Evaluates at the locations from GetCrossSectionLocations; CalcMiscData2 accepts any
		/// distances from the left end, and GetCurvePoints may replace the by-reference output
		/// arrays.
		/// </summary>
		public override void CalcMiscData(ref double[] theta,ref double[] thetaT,ref double[] thetaB,ref double[] xi_p,ref double[] yi)
        {
            var txi = GetCrossSectionLocations();

            this.CalcMiscData2(txi,ref theta, ref thetaT, ref thetaB, ref xi_p, ref yi);
        }

        public override void CalcMiscData2(double[] disFromLeft,ref double[] theta, ref double[] thetaT, ref double[] thetaB, ref double[] xi_p, ref double[] yi)
        {
            var hs = BotTeeLeftDepth+TopTeeLeftDepth;
            LorvaraCellBeamMath.GetCurvePoints(Radius - hs/2, Span, SupportOffset, disFromLeft, ref theta, ref thetaT, ref thetaB,ref xi_p,ref yi);
        }
    }
}
