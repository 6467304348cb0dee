/*
 * Converts a beam element to a keyed sequence of values and sub-objects and back, acting as the
 * data part of the base surrogate's ReadDirect and WriteDirect. The constructor ties the surrogate
 * to LorvaraBeamElement. Instantiate makes an empty element, the base reads any header into it,
 * and ReadData then fills the rest in place. WriteData emits the same keys in the same order. No
 * header switch is overridden here, so outside version 1 files the stream holds no name, GUID,
 * description or time for the element.
 */
using System;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core.Base;
using Lorvara.Core.Model;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
	/// <summary>
	/// Persists a beam element: flags, span, restraints, profile, loads, stud arrangement, and one
	/// horizontal force and two end moments for each load category.
	/// </summary>
	internal class LorvaraCellBeamElementSurrogate : LorvaraCellBeamObjectSurrogate
	{
		/// <summary>
		/// Passing typeof(LorvaraBeamElement) to the base binds this surrogate to that element type
		/// instead of the base default of LorvaraObjectBase.
		/// </summary>
		public LorvaraCellBeamElementSurrogate()
			: base(typeof(LorvaraBeamElement))
		{
		}

		/// <summary>
		/// The blank element returned here supplies the starting value of any field that ReadData
		/// skips, such as FENVAVIAPlugComposite in older files.
		/// </summary>
		public override object Instantiate(ILorvaraReader reader)
		{
			return new LorvaraBeamElement();
		}

		public override object ReadData(ILorvaraReader r, object graph)
		{
			// The cast throws InvalidCastException if the graph is not a LorvaraBeamElement.
			LorvaraBeamElement lorvaraBeamElement = (LorvaraBeamElement)graph;
			ReadVersion(r);
			// Each cast on a ReadObject result passes a stored null through unchanged. A stored
			// object of another type throws InvalidCastException and stops the read at that key.
			lorvaraBeamElement.AutomateOptions = (LorvaraCellBeamProfileAutomateOptionsBase)r.ReadObject("AutomationOptions");
			lorvaraBeamElement.CompositeDesign = r.ReadBoolean("CompositeDesign");
			// FENVAVIAPlugComposite exists only in files newer than version 1. For older files the
			// property keeps whatever value the new element starts with.
			if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
			{
				lorvaraBeamElement.FENVAVIAPlugComposite = r.ReadBoolean("FENVAVIAPlugComposite");
			}
			lorvaraBeamElement.EdgeElement = r.ReadBoolean("EdgeElement");
			// Span is a plain double copied as stored, with no range check on read or write.
			lorvaraBeamElement.Span = r.ReadDouble("Span");
			lorvaraBeamElement.Cantilever = r.ReadBoolean("Cantilever");
			lorvaraBeamElement.Propped = r.ReadBoolean("Propped");
			// Restraints must be a LorvaraBeamRestraints or null, or this cast fails.
			lorvaraBeamElement.Restraints = (LorvaraBeamRestraints)r.ReadObject("Restraints");
			// The profile must be read before SupportOffset, because the offset is stored on the
			// profile object and not on the element.
			lorvaraBeamElement.GeometryProfile = (LorvaraCellBeamSingleSegmentGeometryProfileController)r.ReadObject("GeometryProfile");
			// SupportOffset sits between GeometryProfile and the load collection in the stream.
			// Moving either side breaks existing files.
			double supportOffset = r.ReadDouble("SupportOffset");
			((LorvaraCellBeamSingleSegmentGeometryProfileController)lorvaraBeamElement.GeometryProfile).SupportOffset = supportOffset;
			// The loads are stored under the key AdditionalLoadCollection, not Loads, so the key
			// and the property name differ on purpose and must stay matched with WriteData.
			lorvaraBeamElement.Loads = (LorvaraObjCollectionBase<LorvaraLoadBase>)r.ReadObject("AdditionalLoadCollection");
			lorvaraBeamElement.StudArrangement = (LorvaraStudArrangement)r.ReadObject("StudArrangement");
			// Eight load categories follow: dead, live, superdead, normal snow, extreme snow,
			// construction, wind up and wind down. Each has three point loads in the fixed order
			// horizontal force, left end moment, right end moment, giving 24 reads.
			lorvaraBeamElement.HorizForce_dead = (LorvaraPointLoad)r.ReadObject("HorizForceDead");
			lorvaraBeamElement.LeftEndMoment_dead = (LorvaraPointLoad)r.ReadObject("LeftEndMomentDead");
			lorvaraBeamElement.RightEndMoment_dead = (LorvaraPointLoad)r.ReadObject("RightEndMomentDead");
			lorvaraBeamElement.HorizForce_live = (LorvaraPointLoad)r.ReadObject("HorizForceLive");
			lorvaraBeamElement.LeftEndMoment_live = (LorvaraPointLoad)r.ReadObject("LeftEndMomentLive");
			lorvaraBeamElement.RightEndMoment_live = (LorvaraPointLoad)r.ReadObject("RightEndMomentLive");
			lorvaraBeamElement.HorizForce_superdead = (LorvaraPointLoad)r.ReadObject("HorizForceSuperdead");
			lorvaraBeamElement.LeftEndMoment_superdead = (LorvaraPointLoad)r.ReadObject("LeftEndMomentSuperdead");
			lorvaraBeamElement.RightEndMoment_superdead = (LorvaraPointLoad)r.ReadObject("RightEndMomentSuperdead");
			// The misspelled keys "NoramlSnow" are part of the file format. Renaming them changes
			// the stored names.
			lorvaraBeamElement.HorizForce_NoramlSnow = (LorvaraPointLoad)r.ReadObject("HorizForceNoramlSnow");
			lorvaraBeamElement.LeftEndMoment_NoramlSnow = (LorvaraPointLoad)r.ReadObject("LeftEndMomentNoramlSnow");
			// Only this third snow key is spelled "NormalSnow", unlike the two keys above. Both
			// spellings must be kept as they are on both sides.
			lorvaraBeamElement.RightEndMoment_NormalSnow = (LorvaraPointLoad)r.ReadObject("RightEndMomentNormalSnow");
			lorvaraBeamElement.HorizForce_ExSnow = (LorvaraPointLoad)r.ReadObject("HorizForceExSnow");
			lorvaraBeamElement.LeftEndMoment_ExSnow = (LorvaraPointLoad)r.ReadObject("LeftEndMomentExSnow");
			lorvaraBeamElement.RightEndMoment_ExSnow = (LorvaraPointLoad)r.ReadObject("RightEndMomentExSnow");
			lorvaraBeamElement.HorizForce_construction = (LorvaraPointLoad)r.ReadObject("HorizForceConstruction");
			lorvaraBeamElement.LeftEndMoment_construction = (LorvaraPointLoad)r.ReadObject("LeftEndMomentConstruction");
			lorvaraBeamElement.RightEndMoment_construction = (LorvaraPointLoad)r.ReadObject("RightEndMomentConstruction");
			lorvaraBeamElement.HorizForce_windup = (LorvaraPointLoad)r.ReadObject("HorizForceWindup");
			lorvaraBeamElement.LeftEndMoment_windup = (LorvaraPointLoad)r.ReadObject("LeftEndMomentWindup");
			lorvaraBeamElement.RightEndMoment_windup = (LorvaraPointLoad)r.ReadObject("RightEndMomentWindup");
			lorvaraBeamElement.HorizForce_winddown = (LorvaraPointLoad)r.ReadObject("HorizForceWinddown");
			lorvaraBeamElement.LeftEndMoment_winddown = (LorvaraPointLoad)r.ReadObject("LeftEndMomentWinddown");
			lorvaraBeamElement.RightEndMoment_winddown = (LorvaraPointLoad)r.ReadObject("RightEndMomentWinddown");
			// The base ReadDirect discards this return value and returns its own graph, so only
			// the in-place changes to the element take effect.
			return lorvaraBeamElement;
		}

		public override void WriteData(ILorvaraWriter w, object graph)
		{
			// The cast throws InvalidCastException if the graph is not a LorvaraBeamElement.
			LorvaraBeamElement lorvaraBeamElement = (LorvaraBeamElement)graph;
			// Write order must mirror ReadData exactly. Each new field needs a version guard on
			// the read side so older files still load.
			w.WriteObject(lorvaraBeamElement.AutomateOptions, "AutomationOptions");
			w.Write(lorvaraBeamElement.CompositeDesign, "CompositeDesign");
			// This flag is written unconditionally. Data written here therefore reads back in step
			// only when After_SerializationVersion1 is true on load. Otherwise the boolean stays
			// unread and every later key shifts.
			w.Write(lorvaraBeamElement.FENVAVIAPlugComposite, "FENVAVIAPlugComposite");
			w.Write(lorvaraBeamElement.EdgeElement, "EdgeElement");
			w.Write(lorvaraBeamElement.Span, "Span");
			w.Write(lorvaraBeamElement.Cantilever, "Cantilever");
			w.Write(lorvaraBeamElement.Propped, "Propped");
			// WriteObject is given the restraints as they are, including null, which ReadData's
			// cast passes back through as null.
			w.WriteObject(lorvaraBeamElement.Restraints, "Restraints");
			w.WriteObject(lorvaraBeamElement.GeometryProfile, "GeometryProfile");
			// The element's SupportOffset is written here and read back into the profile on load.
			w.Write(lorvaraBeamElement.SupportOffset, "SupportOffset");
			// The key AdditionalLoadCollection must match the key read in ReadData, even though
			// the property is named Loads.
			w.WriteObject(lorvaraBeamElement.Loads, "AdditionalLoadCollection");
			w.WriteObject(lorvaraBeamElement.StudArrangement, "StudArrangement");
			w.WriteObject(lorvaraBeamElement.HorizForce_dead, "HorizForceDead");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_dead, "LeftEndMomentDead");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_dead, "RightEndMomentDead");
			w.WriteObject(lorvaraBeamElement.HorizForce_live, "HorizForceLive");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_live, "LeftEndMomentLive");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_live, "RightEndMomentLive");
			w.WriteObject(lorvaraBeamElement.HorizForce_superdead, "HorizForceSuperdead");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_superdead, "LeftEndMomentSuperdead");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_superdead, "RightEndMomentSuperdead");
			// These two keys must keep the "NoramlSnow" spelling used by ReadData, while the
			// right-moment key below uses "NormalSnow".
			w.WriteObject(lorvaraBeamElement.HorizForce_NoramlSnow, "HorizForceNoramlSnow");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_NoramlSnow, "LeftEndMomentNoramlSnow");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_NormalSnow, "RightEndMomentNormalSnow");
			w.WriteObject(lorvaraBeamElement.HorizForce_ExSnow, "HorizForceExSnow");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_ExSnow, "LeftEndMomentExSnow");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_ExSnow, "RightEndMomentExSnow");
			w.WriteObject(lorvaraBeamElement.HorizForce_construction, "HorizForceConstruction");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_construction, "LeftEndMomentConstruction");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_construction, "RightEndMomentConstruction");
			w.WriteObject(lorvaraBeamElement.HorizForce_windup, "HorizForceWindup");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_windup, "LeftEndMomentWindup");
			w.WriteObject(lorvaraBeamElement.RightEndMoment_windup, "RightEndMomentWindup");
			w.WriteObject(lorvaraBeamElement.HorizForce_winddown, "HorizForceWinddown");
			w.WriteObject(lorvaraBeamElement.LeftEndMoment_winddown, "LeftEndMomentWinddown");
			// The last key written must match the last key read. Any field added after it needs a
			// matching read guarded by a version check.
			w.WriteObject(lorvaraBeamElement.RightEndMoment_winddown, "RightEndMomentWinddown");
		}
	}
}
