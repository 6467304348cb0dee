/*
 * Base controller for cell beam profiles that wraps a profile data object and forwards sections,
 * openings and the uniform spacing flag to it. It also caches mass and surface areas. Geometry
 * members throw NotSupportedException or return null here, so each profile type supplies its own.
 * Any change notification through OnChanged clears the cache. The next GetMass, GetMeanSurfaceArea
 * or GetSurfaceArea call then recomputes all three values together through CalcMassAndSurface.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using Lorvara.Serialization;

using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    [LorvaraObjectVersion("1.0", "")]
	public abstract class LorvaraCellBeamGeometryProfileBaseController : LorvaraObjectBase, ILorvaraCellBeamProfileController, ILorvaraCellBeamProfile
	{
		protected readonly LorvaraCellBeamGeometryProfileBase m_UnderlyingObjectBase;

		protected LorvaraCellBeamGeometryProfileBaseController ()
		{
			// CreateWrappedObject is virtual and runs before derived constructor bodies, so an
			// override must not rely on its own instance fields. The default returns null, which
			// leaves the forwarding properties with no object to use.
			m_UnderlyingObjectBase = CreateWrappedObject ();

		}

		protected virtual LorvaraCellBeamGeometryProfileBase CreateWrappedObject(){return null;}
		/// <summary>
		/// The default throws NotSupportedException, so the cached mass and surface getters fail
		/// unless a subclass overrides this.
		/// </summary>
		protected virtual void CalcMassAndSurface(double steelDensity, out double mass, out double Am_surf, out double A_surf)
		{
			throw new NotSupportedException ();
		}

        public List<LorvaraProfileSection> Sections
		{
			get
			{
				return this.m_UnderlyingObjectBase.Sections;
			}
			set
			{
				this.m_UnderlyingObjectBase.Sections = value;
			}
		}

		public List<LorvaraCellBeamWebOpeningBase> Openings
		{
			get
			{
				return this.m_UnderlyingObjectBase.Openings;
			}
			set
			{
				this.m_UnderlyingObjectBase.Openings = value;
			}
		}

        public bool UniformSpacing
        {
            get
            {
                return this.m_UnderlyingObjectBase.UniformSpacing;
            }
            set
            {
                this.m_UnderlyingObjectBase.UniformSpacing = value;
            }
        }

        #region ILorvaraGeometryProfile Members

        public double Mass { get; private set; }

		public double MeanSurfaceArea { get; private set; }

		public double SurfaceArea { get; private set; }

		public virtual ILorvaraCrossSection GetCrossSectionAt(double location)
		{
			return null;
		}

		public virtual double GetTopDepthAt(double location)
		{
			throw new NotSupportedException();
		}

		public virtual double GetBotDepthAt(double location)
		{
			throw new NotSupportedException();
		}
		public virtual double GetMaxDepth()
		{
			throw new NotSupportedException();
		}
		public virtual ILorvaraCrossSection GetTopCrossSectionAt(double location)
		{
			throw new NotSupportedException();
		}

		public virtual ILorvaraCrossSection GetBotCrossSectionAt(double location)
		{
			throw new NotSupportedException();
		}

		public double GetMass(double steelDensity)
		{
			// Zero stands for not yet computed, so a genuinely zero result is recalculated on
			// every call. steelDensity is used only when recalculating, so a cached value computed
			// with another density is returned as it is.
			if (this.Mass == 0)
			{
				CalcMassAndSurface(steelDensity, out double mass, out double Am, out double A);
				MeanSurfaceArea = Am;
				SurfaceArea = A;
				Mass = mass;
			}
			return Mass;
		}

		public double GetMeanSurfaceArea(double steelDensity)
		{
			if (MeanSurfaceArea == 0)
			{
				CalcMassAndSurface(steelDensity, out double mass, out double Am, out double A);
				MeanSurfaceArea = Am;
				SurfaceArea = A;
				Mass = mass;
			}
			return MeanSurfaceArea;
		}

		public double GetSurfaceArea(double steelDensity)
		{
			if (SurfaceArea == 0)
			{
				CalcMassAndSurface(steelDensity, out double mass, out double Am, out double A);
				MeanSurfaceArea = Am;
				SurfaceArea = A;
				Mass = mass;
			}
			return SurfaceArea;
		}

		public virtual double Span
		{
			get
			{
				throw new NotSupportedException();
			}
			set
			{
				throw new NotSupportedException();
			}
		}

		public virtual double Length
		{
			get
			{
				throw new NotSupportedException();
			}
		}

		public virtual double[] GetCrossSectionLocations()
		{
			throw new NotSupportedException();
		}

		public virtual ILorvaraOpening GetOpeningAt(double location)
		{
			return null;
		}


		public virtual double GetMinDepth()
		{
			throw new NotSupportedException();
		}

		#endregion

		protected override void OnChanged()
		{
			base.OnChanged();
			// Clearing all three values makes the next getter call recompute them from the changed
			// geometry.
			Mass = 0;
			MeanSurfaceArea = 0;
			SurfaceArea = 0;
		}

		protected override void OnChanged(object sender, Core.LorvaraChangeEventArgs e)
		{
			base.OnChanged(sender, e);
			Mass = 0;
			MeanSurfaceArea = 0;
			SurfaceArea = 0;
		}

		public override void CopyTo(ILorvaraObjectBase to_model)
		{
			// Copies by saving this object as XML under the name ProfileData into memory and
			// loading it back into to_model. to_model's SerializableGUID is read before and
			// restored after, so it keeps its own identity.
			using (MemoryStream ms = new MemoryStream())
			{
				string guid = to_model.SerializableGUID;
				LorvaraSerializationManager.Save(this, LorvaraSerializationManager.LorvaraSerializationType.XML,
					"ProfileData", ms);
				ms.Position = 0;
				LorvaraSerializationManager.Load<LorvaraCellBeamGeometryProfileBaseController>(ms, LorvaraSerializationManager.LorvaraSerializationType.XML, "ProfileData", to_model);
				to_model.SerializableGUID = guid;
				ms.Close();
			}
		}
	}
}
