/*
 * Turns a single cell beam model into its XML data object by copying values one field at a time.
 * WriteBeamModelData stores the model in m_Model and creates an XML object with the model's name.
 * WriteData then fills it in a fixed order: job data, slab, transverse beams, loads, load
 * combinations and finally the beam element. The beam element writer in turn calls the automation,
 * restraint, profile, direct load and stud writers. Every private writer reads from m_Model, so
 * none of them works until that field is set. The slab, stud, profile and opening writers choose
 * what to copy from type values, casting the model's objects to the matching concrete classes.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using System;


namespace Lorvara.CellbeamXMLSerialization
{
	/// <summary>
	/// Keeps the model being exported in a field between calls, so the writers share it instead of
	/// taking it as a parameter.
	/// </summary>
	public class LorvaraCellBeamXmlModelExportHandler
	{
		/// <summary>
		/// Static shared instance. The model it exports is whichever one was last passed to
		/// WriteBeamModelData.
		/// </summary>
		public static LorvaraCellBeamXmlModelExportHandler Instance=new LorvaraCellBeamXmlModelExportHandler();
		/// <summary>
		/// Source model for every writer below. It is null until WriteBeamModelData runs, and
		/// WriteData dereferences it without a check.
		/// </summary>
		private LorvaraSingleBeamModel m_Model = null;
		/// <summary>
		/// Entry point. It records the model, then creates a fresh XML object carrying the model's
		/// name and fills it through WriteData, so nothing from an earlier export is written into
		/// the returned object.
		/// </summary>
		public LorvaraCellBeamXmlModel WriteBeamModelData(LorvaraSingleBeamModel model)
		{
			this.m_Model = model;
			var xmlModel = new LorvaraCellBeamXmlModel {Name = this.m_Model.Name};
			this.WriteData(xmlModel);
			return xmlModel;
		}

		/// <summary>
		/// Needs m_Model to be set first. The slab is written before ConstructionType is copied to
		/// the XML, which does not matter because WriteSlabData decides from
		/// m_Model.ConstructionType, not from the XML value.
		/// </summary>
		public void WriteData(LorvaraCellBeamXmlModel xmlModel)
		{
			xmlModel.ModelGUID = this.m_Model.SerializableGUID;
			xmlModel.CompanyName = this.m_Model.CompanyName;
			xmlModel.ClientName = this.m_Model.ClientName;
			xmlModel.JobNo = this.m_Model.JobNo;
			xmlModel.Engineer = this.m_Model.Engineer;
			xmlModel.DesignCode = this.m_Model.DesignCode;
			xmlModel.ECAnnexType = this.m_Model.ECAnnexType;
			xmlModel.GeneratedBy3Party = this.m_Model.GeneratedBy3Party;
			xmlModel.DataSource = this.m_Model.DataSource;
			xmlModel.ModelBeamType = this.m_Model.ModelBeamType;
			xmlModel.TreeIndex = this.m_Model.TreeIndex;
			xmlModel.ModelGroup = this.m_Model.ModelGroup;
			this.WriteSlabData(xmlModel);
			xmlModel.ConstructionType = this.m_Model.ConstructionType;
			xmlModel.FloorSide1Spacing = this.m_Model.FloorSide1Spacing;
			xmlModel.FloorSide2Spacing = this.m_Model.FloorSide2Spacing;
			xmlModel.Side1Perpendicular = this.m_Model.Side1Perpendicular;
			xmlModel.Side2Perpendicular = this.m_Model.Side2Perpendicular;
			this.WriteTransverseBeams(xmlModel);
			xmlModel.ImposedOccupancyLoad = this.m_Model.ImposedOccupancyLoad;
			xmlModel.ImposedPartitionsLoad = this.m_Model.ImposedPartitionsLoad;
			xmlModel.ImposedLoadReduction = this.m_Model.ImposedLoadReduction;
			xmlModel.ConstructionLoad = this.m_Model.ConstructionLoad;
			xmlModel.WindUpLoad = this.m_Model.WindUpLoad;
			xmlModel.WindDownLoad = this.m_Model.WindDownLoad;
			xmlModel.SnowLoad = this.m_Model.SnowLoad;
			xmlModel.CeilingServiecesFinishesLoad = this.m_Model.CeilingServiecesFinishesLoad;
			xmlModel.NonStrcturalScreedLoad = this.m_Model.NonStrcturalScreedLoad;
			xmlModel.MinDeadLoad = this.m_Model.MinDeadLoad;
			xmlModel.PondingEffectLoad = this.m_Model.PondingEffectLoad;
			xmlModel.Altitude = this.m_Model.Altitude;
			xmlModel.Cat = this.m_Model.Cat;
			xmlModel.ImposedAsPermanentRatio = this.m_Model.ImposedAsPermanentRatio;
			xmlModel.NaturalFreqLimit = this.m_Model.NaturalFreqLimit;
			xmlModel.ImposedDeflectionLimit = this.m_Model.ImposedDeflectionLimit;
			xmlModel.FireDesign = this.m_Model.FireDesign;
			// DeckVoidsFilled comes from a method call on the model rather than from a stored
			// property.
			xmlModel.DeckVoidsFilled = this.m_Model.DeckVoidsFilled();
			this.WriteLoadCombinations(xmlModel);
			this.WriteCellElement(xmlModel);
			xmlModel.BuildingType = this.m_Model.BuildingType;
			xmlModel.Template = this.m_Model.Template;
		}

		/// <summary>
		/// For a non-composite model the XML slab is set to null and nothing else is written,
		/// openings included. Otherwise the code writes decking fields, then precast fields with
		/// extra hollowcore fields, then shared concrete properties and openings, each block
		/// guarded by the slab type. The type-specific blocks write into xmlModel.Slab, which is
		/// expected to exist already.
		/// </summary>
		private void WriteSlabData(LorvaraCellBeamXmlModel xmlModel)
		{
			xmlModel.SlabType = this.m_Model.SlabDetails.SlabType;
			if (this.m_Model.ConstructionType == LorvaraCellBeamConstructionType.NON_COMPOSITE)
			{
				xmlModel.Slab = null;
			}
			else
			{
				// Decking slab: the deck name, sheet thickness, strength and trough geometry come
				// from the nested Deck object of the cast slab.
				if (this.m_Model.SlabDetails.SlabType == LorvaraSlabType.LORVARA_DECKING_SLAB)
				{
					var insituSlab = (LorvaraConcreteDeckingSlab)this.m_Model.SlabDetails;
					xmlModel.Slab.DeckPublicId = insituSlab.DeckPublicId;
					xmlModel.Slab.DeckCountryId = insituSlab.DeckCountryId;
					xmlModel.Slab.DeckCountry = insituSlab.Country;
					xmlModel.Slab.ProppedDeck = insituSlab.ProppedDeck;
					xmlModel.Slab.StandardDeck = insituSlab.StandardDeck;
					xmlModel.Slab.DeckName = insituSlab.Deck.Name;
					xmlModel.Slab.DeckSheetThickness = insituSlab.Deck.SheetThickness;
					xmlModel.Slab.DeckYieldingStrength = insituSlab.Deck.YieldingStrength;
					xmlModel.Slab.DeckContinuous = insituSlab.Deck.Continuous;
					xmlModel.Slab.DeckIncludeAsReinf = insituSlab.Deck.IncludeAsReinf;
					xmlModel.Slab.DeckCrestWidth = insituSlab.Deck.CrestWidth;
					xmlModel.Slab.DeckCrestWidth = insituSlab.Deck.CrestWidth;
					xmlModel.Slab.DeckTroughWidth = insituSlab.Deck.TroughWidth;
					xmlModel.Slab.DeckTroughSpacing = insituSlab.Deck.TroughSpacing;
					xmlModel.Slab.DeckOverallDepthExcludingCrestStiffener = insituSlab.Deck.OverallDepthExcludingCrestStiffener;
					xmlModel.Slab.DeckOverallDepthIncludingCrestStiffener = insituSlab.Deck.OverallDepthIncludingCrestStiffener;
					xmlModel.Slab.DeckWeight = insituSlab.Deck.Weight;
				}

				// IsPrecastSlab picks this branch, and the cast expects every precast slab to be a
				// LorvaraPUConcreteSlab. Hollowcore slabs then add their unit breadth, cell sizes,
				// cell pitch and end shear value.
				if (this.m_Model.IsPrecastSlab())
				{
					var puSlab = (LorvaraPUConcreteSlab)this.m_Model.SlabDetails;
					xmlModel.Slab.PCName = puSlab.UnitName;
					xmlModel.Slab.PCPublicId = puSlab.PublicId;
					xmlModel.Slab.PCManufacturer = puSlab.Manufacturer;
					xmlModel.Slab.PCStandard = puSlab.Standard;
					xmlModel.Slab.PCUnitWeight = puSlab.UnitWeight;
					xmlModel.Slab.PCUnitDepth = puSlab.UnitDepth;

					if (this.m_Model.SlabDetails.SlabType == LorvaraSlabType.LORVARA_HOLLOWCORE_SLAB)
					{
						var hollowCoreSlab = (LorvaraHollowCorePUConcreteSlab)this.m_Model.SlabDetails;
						xmlModel.Slab.PCUnitBreadth = hollowCoreSlab.UnitBreadth;
						xmlModel.Slab.PCCellBreadth = hollowCoreSlab.CellBreadth;
						xmlModel.Slab.PCCellDepth = hollowCoreSlab.CellDepth;
						xmlModel.Slab.PCCellPitch = hollowCoreSlab.CellPitch;
						xmlModel.Slab.PCEndShearRes = hollowCoreSlab.EndShearRes;
					}
				}

				if (this.m_Model.SlabDetails.SlabType == LorvaraSlabType.NoSlab)
				{
					// A model with no slab exports no slab object, so the concrete property block
					// below is skipped for it.
					xmlModel.Slab = null;
				}

				// The concrete properties are copied only when a slab object exists and there is
				// a slab. This assumes the slab details derive from
				// LorvaraConcreteSlabBase.
				if (xmlModel.Slab != null && this.m_Model.SlabDetails.SlabType != LorvaraSlabType.NoSlab)
				{
					var slab = (LorvaraConcreteSlabBase)this.m_Model.SlabDetails;
					xmlModel.Slab.ConcreteGrade = slab.ConcreteGrade;
					xmlModel.Slab.CubeStrength = slab.CubeStrength;
					xmlModel.Slab.CylinderStrength = slab.CylinderStrength;
					xmlModel.Slab.Depth = slab.Depth;
					xmlModel.Slab.ConcreteWetDensity = slab.ConcreteWetDensity;
					xmlModel.Slab.ConcreteDryDensity = slab.ConcreteDryDensity;
					xmlModel.Slab.AlphaS = slab.AlphaS;
					xmlModel.Slab.AlphaL = slab.AlphaL;
					xmlModel.Slab.Meshpy = slab.Meshpy;
					xmlModel.Slab.MeshArea = slab.MeshArea;
					xmlModel.Slab.ConcreteType = slab.ConcreteType;
					xmlModel.Slab.EnPlugType = slab.EnPlugType;
				}

				// One XML opening is appended per model opening, in list order. This also runs for
				// a NoSlab model whose XML slab was just set to null, as long as SlabOpenings is
				// not null.
				if (this.m_Model.SlabDetails != null && this.m_Model.SlabDetails.SlabOpenings != null)
				{
					for (var i = 0; i < this.m_Model.SlabDetails.SlabOpenings.Count; i++)
					{
						var opening = this.m_Model.SlabDetails.SlabOpenings[i];
						var openingXml = new LorvaraXmlSlabOpening();
						openingXml.X = opening.X;
						openingXml.Y = opening.Y;
						openingXml.Width = opening.Width;
						openingXml.Length = opening.Length;
						openingXml.Side = opening.Side;
						xmlModel.SlabOpenings.Add(openingXml);
					}
				}
			}
		}

		/// <summary>
		/// Appends one XML transverse beam per model transverse beam, in index order, copying
		/// location, mass and side. The list is not cleared first, so entries are added after
		/// anything it already holds.
		/// </summary>
		private void WriteTransverseBeams(LorvaraCellBeamXmlModel xmlModel)
		{
			for (var i = 0; i < this.m_Model.TransverseBeams.Count; i++)
			{
				var xml = new LorvaraXmlTransverseBeam();
				xmlModel.TransverseBeams.Add(xml);
				xml.Location = this.m_Model.TransverseBeams[i].Location;
				xml.Mass = this.m_Model.TransverseBeams[i].Mass;
				xml.Side = this.m_Model.TransverseBeams[i].Side;
			}
		}

		/// <summary>
		/// The partial safety factors are copied unchanged. Note that the model's
		/// SafetyPartialSuperDeadFactor goes into the XML field named SafetyPartialSuperDead.
		/// </summary>
		private void WriteLoadCombinations(LorvaraCellBeamXmlModel xmlModel)
		{
			foreach (var loadCase in this.m_Model.LoadCases)
			{
				// The cast assumes every load case holds a LorvaraLoadCombination. Exactly one
				// XML combination is written per load case, and the reporting flag comes from the
				// case, not from the combination.
				var loadCombination = (LorvaraLoadCombination)loadCase.LoadCombination;
				var loadCombinationXml = new LorvaraXmlLoadCombination();
				loadCombinationXml.No = loadCombination.No;
				loadCombinationXml.Name = loadCombination.Name;
				loadCombinationXml.DesignSituation = loadCombination.DesignSituation;
				loadCombinationXml.LimitState = loadCombination.LimitState;
				loadCombinationXml.SafetyPartialDeadFactor = loadCombination.SafetyPartialDeadFactor;
				loadCombinationXml.SafetyPartialLiveFactor = loadCombination.SafetyPartialLiveFactor;
				loadCombinationXml.SafetyPartialNormalSnowFactor = loadCombination.SafetyPartialNormalSnowFactor;
				loadCombinationXml.SafetyPartialExceptionalSnowFactor = loadCombination.SafetyPartialExceptionalSnowFactor;
				loadCombinationXml.SafetyPartialSuperDead = loadCombination.SafetyPartialSuperDeadFactor;
				loadCombinationXml.SafetyPartialWindUpFactor = loadCombination.SafetyPartialWindUpFactor;
				loadCombinationXml.SafetyPartialWindDownFactor = loadCombination.SafetyPartialWindDownFactor;
				loadCombinationXml.UseMinDeadLoad = loadCombination.UseMinDeadLoad;
				loadCombinationXml.IncludeInReporting = loadCase.IncludeInReporting;
				xmlModel.LoadCombinations.Add(loadCombinationXml);
			}
		}

		/// <summary>
		/// Automation data is written first. The Span set here is later overwritten inside
		/// WriteProfileData by the geometry profile's span. Support forces and moments come last:
		/// GetSupportForcesAndMoments writes straight into the XML fields through out parameters.
		/// For each of eight load types (dead, live, superdead, normal snow, exceptional snow,
		/// construction, wind up, wind down) it gives a horizontal force, a left end moment and a
		/// right end moment, 24 values in all.
		/// </summary>
		private void WriteCellElement(LorvaraCellBeamXmlModel xmlModel)
		{
			var beamElementBase = this.m_Model.CellBeam;
			this.WriteAutomationData(xmlModel);
			xmlModel.CompositeDesign = beamElementBase.CompositeDesign;
			// The element's Studded flag is exported under the XML name FENVAVIAStudded.
			xmlModel.FENVAVIAStudded = beamElementBase.Studded;
			xmlModel.EdgeElement = beamElementBase.EdgeElement;
			xmlModel.Span = beamElementBase.Span;
			xmlModel.Cantilever = beamElementBase.Cantilever;
			xmlModel.Propped = beamElementBase.Propped;
			this.WriteRestraintData(xmlModel);
			this.WriteProfileData(xmlModel);
			this.WriteDirectLoad(xmlModel);
			this.WriteStudArrangmentData(xmlModel);
			beamElementBase.GetSupportForcesAndMoments(out xmlModel.HorizForce_dead,
			      out xmlModel.LeftEndMoment_dead, out xmlModel.RightEndMoment_dead, out xmlModel.HorizForce_live,
			      out xmlModel.LeftEndMoment_live, out xmlModel.RightEndMoment_live, out xmlModel.HorizForce_superdead,
			      out xmlModel.LeftEndMoment_superdead, out xmlModel.RightEndMoment_superdead, out xmlModel.HorizForce_NormalSnow,
			      out xmlModel.LeftEndMoment_NormalSnow, out xmlModel.RightEndMoment_NormalSnow,
			      out xmlModel.HorizForce_ExSnow, out xmlModel.LeftEndMoment_ExSnow, out xmlModel.RightEndMoment_ExSnow,
			      out xmlModel.HorizForce_construction, out xmlModel.LeftEndMoment_construction,
			      out xmlModel.RightEndMoment_construction, out xmlModel.HorizForce_windup, out xmlModel.LeftEndMoment_windup,
			      out xmlModel.RightEndMoment_windup, out xmlModel.HorizForce_winddown, out xmlModel.LeftEndMoment_winddown,
			      out xmlModel.RightEndMoment_winddown);
		}

		/// <summary>
		/// For composite models that have a slab, the eight stud values are read from the beam
		/// element's StudArrangement and assigned one by one.
		/// </summary>
		private void WriteStudArrangmentData(LorvaraCellBeamXmlModel xmlModel)
		{
			// A non-composite beam or a model with no slab exports no stud arrangement, so the Studs
			// object keeps its default values.
			if (this.m_Model.ConstructionType == LorvaraCellBeamConstructionType.NON_COMPOSITE ||
				this.m_Model.SlabDetails.SlabType == LorvaraSlabType.NoSlab)
			{
				//no studs if non-composite or no slab
				return;
			}

			var beamElementBase = this.m_Model.CellBeam;
			xmlModel.Studs.ZoneLengths = beamElementBase.StudArrangement.ZoneLengths;
			xmlModel.Studs.UltimateTensileStrength = beamElementBase.StudArrangement.UltimateTensileStrength;
			xmlModel.Studs.Type = beamElementBase.StudArrangement.Type;
			xmlModel.Studs.Spacings = beamElementBase.StudArrangement.Spacings;
			xmlModel.Studs.NumberInTroughOrGroup = beamElementBase.StudArrangement.NumberInTroughOrGroup;
			xmlModel.Studs.Height = beamElementBase.StudArrangement.Height;
			xmlModel.Studs.Diameter = beamElementBase.StudArrangement.Diameter;
			xmlModel.Studs.Cost = beamElementBase.StudArrangement.Cost;
		}

		/// <summary>
		/// Copies the three default spacings, then the type and the restraint value for each of the
		/// top, bottom and axial restraints.
		/// </summary>
		private void WriteRestraintData(LorvaraCellBeamXmlModel xmlModel)
		{
			var beamElementBase = this.m_Model.CellBeam;
			var restraintsBase = beamElementBase.Restraints;
			xmlModel.Restraints.DefaultTopSpacing = restraintsBase.DefaultTopSpacing;
			xmlModel.Restraints.DefaultBottomSpacing = restraintsBase.DefaultBottomSpacing;
			xmlModel.Restraints.DefaultAxialSpacing = restraintsBase.DefaultAxialSpacing;
			xmlModel.Restraints.TopType = this.m_Model.CellBeam.Restraints.TopType;
			xmlModel.Restraints.BottomType = this.m_Model.CellBeam.Restraints.BottomType;
			xmlModel.Restraints.AxialType = this.m_Model.CellBeam.Restraints.AxialType;
			xmlModel.Restraints.Top = this.m_Model.CellBeam.Restraints.Top;
			xmlModel.Restraints.Bottom = this.m_Model.CellBeam.Restraints.Bottom;
			xmlModel.Restraints.Axial = this.m_Model.CellBeam.Restraints.Axial;
		}

		/// <summary>
		/// Writes all point loads first and then all distributed loads into the one DirectLoads
		/// list, so in the XML every point load comes before every distributed load. Each load
		/// keeps only its source's Id. A distributed load stores its two end values and locations
		/// as Value1/Location1 and Value2/Location2.
		/// </summary>
		private void WriteDirectLoad(LorvaraCellBeamXmlModel xmlModel)
		{
			var beamElementBase = this.m_Model.CellBeam;
			foreach (var lorvaraPointLoad in beamElementBase.GetAppliedPointLoads())
			{
				var xml = new LorvaraXmlPointLoad();
				xml.Value = lorvaraPointLoad.Value;
				xml.Location = lorvaraPointLoad.Location;
				xml.SourceId = lorvaraPointLoad.LoadSource.Id;
				xmlModel.DirectLoads.Add(xml);
			}

			foreach (var lorvaraDistributedLoad in beamElementBase.GetAppliedDistributedLoads())
			{
				var xml = new LorvaraXmlDistributedLoad();
				xml.Value1 = lorvaraDistributedLoad.Value1;
				xml.Value2 = lorvaraDistributedLoad.Value2;
				xml.Location1 = lorvaraDistributedLoad.Location1;
				xml.Location2 = lorvaraDistributedLoad.Location2;
				xml.SourceId = lorvaraDistributedLoad.LoadSource.Id;
				xmlModel.DirectLoads.Add(xml);
			}
		}

		/// <summary>
		/// Fills the XML AutoOption from the beam's CellBeamAutomateOptions. For non-composite
		/// model types, the six depth, diameter and pitch fields keep whatever values the XML
		/// object started with.
		/// </summary>
		private void WriteAutomationData(LorvaraCellBeamXmlModel xmlModel)
		{
			var beamElementBase = this.m_Model.CellBeam;
			xmlModel.AutoOption.AutomatedStatus = beamElementBase.CellBeamAutomateOptions.AutomatedStatus;
			// The automated status is always exported. The depth, diameter and pitch choices are
			// exported only for composite (cellular) models, the ones the import reads them for.
			if (this.m_Model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.Composite)
			{
				xmlModel.AutoOption.AutomatedDepthOption = beamElementBase.CellBeamAutomateOptions.AutomatedDepthOption;
				xmlModel.AutoOption.AutomatedDiameterOption = beamElementBase.CellBeamAutomateOptions.AutomatedDiameterOption;
				xmlModel.AutoOption.AutomatedPitchOption = beamElementBase.CellBeamAutomateOptions.AutomatedPitchOption;
				xmlModel.AutoOption.Depth = beamElementBase.CellBeamAutomateOptions.Depth;
				xmlModel.AutoOption.Diameter = beamElementBase.CellBeamAutomateOptions.Diameter;
				xmlModel.AutoOption.CellPitch = beamElementBase.CellBeamAutomateOptions.CellPitch;
			}
		}

		/// <summary>
		/// Exports the cross sections, stiffener grades and cell layout. The first cast requires
		/// the geometry profile to be a single segment controller; double tapered and curved
		/// profiles are cast again to their own controller types at the end. GetSecDim returns, for
		/// the top and bottom tees, the section dimensions, shape type and table index.
		/// </summary>
		private void WriteProfileData(LorvaraCellBeamXmlModel xmlModel)
		{
			var geometryProfile = (LorvaraCellBeamSingleSegmentGeometryProfileController)this.m_Model.CellBeam.GeometryProfile;
			xmlModel.ProfileGeometryType = geometryProfile.ProfileGeometryType;
			xmlModel.SupportOffset = geometryProfile.SupportOffset;
			xmlModel.Span = geometryProfile.Span;
			// Steel grades are stored as their GradeName strings, here and for the stiffener
			// grades below.
			xmlModel.TopSecGradeType = geometryProfile.TopSecGradeType.GradeName;
			xmlModel.BotSecGradeType = geometryProfile.BotSecGradeType.GradeName;
			xmlModel.TopTeeLeftDepth = geometryProfile.TopTeeLeftDepth;
			xmlModel.TopTeeRightDepth = geometryProfile.TopTeeRightDepth;
			xmlModel.BotTeeLeftDepth = geometryProfile.BotTeeLeftDepth;
			xmlModel.BotTeeRightDepth = geometryProfile.BotTeeRightDepth;
			xmlModel.CuttingType = geometryProfile.CuttingType;
			xmlModel.UseV7TeeDepthLimit = geometryProfile.UseV7TeeDepthLimit;
			int topTableIndex, botTableIndex;
			LorvaraCrossSectionType topSecType, botSecType;
			double bt, tft, twt, rrt, bb, tfb, twb, rrb;
			geometryProfile.GetSecDim(out bt, out tft, out twt, out rrt, out topSecType, out topTableIndex, out bb, out tfb,
			out twb, out rrb, out botSecType, out botTableIndex);
			xmlModel.TopSecTableIndex = topTableIndex;
			xmlModel.BotSecTableIndex = botTableIndex;
			// Both sections must be of the same kind. If both have table indexes (not -1), only
			// the shapes are exported; if both are -1, the eight explicit dimensions are exported
			// instead. A mix such as top 5 and bottom -1 throws NotSupportedException. The two
			// indexes themselves are always written just above.
			if (topTableIndex != -1 && botTableIndex != -1)
			{
				xmlModel.TopSecShape = topSecType;
				xmlModel.BotSecShape = botSecType;
			}
			else if (topTableIndex == -1 && botTableIndex == -1)
			{
				xmlModel.bt = bt;
				xmlModel.tft = tft;
				xmlModel.twt = twt;
				xmlModel.rrt = rrt;
				xmlModel.bb = bb;
				xmlModel.tfb = tfb;
				xmlModel.twb = twb;
				xmlModel.rrb = rrb;
			}
			else
			{
				throw new NotSupportedException();
			}
			xmlModel.CellDiameter = geometryProfile.Diameter;
			xmlModel.CellSpacing = geometryProfile.Spacing;
			xmlModel.FirstWebOpeningDistanceToLeftSupport = geometryProfile.FirstWebOpeningDistanceToLeftSupport;
			xmlModel.InfilStiffThk = geometryProfile.InfilStiffThk;
			xmlModel.InfilStiffGrade = geometryProfile.InfilStiffGrade.GradeName;
			xmlModel.RingStiffWidth = geometryProfile.RingStiffWidth;
			xmlModel.RingStiffThk = geometryProfile.RingStiffThk;
			xmlModel.RingStiffGrade = geometryProfile.RingStiffGrade.GradeName;
			xmlModel.HorizStiffGrade = geometryProfile.HorizStiffGrade.GradeName;
			// Cells is cleared first, so only this call's openings end up in it. It gets one entry
			// for each of the first ActualWebOpeningTotalNumber items of Openings, in index order.
			xmlModel.Cells.Clear();
			for (var i = 0; i < geometryProfile.ActualWebOpeningTotalNumber; i++)
			{
				var openingXml = this.WriteOpeningData(geometryProfile.Openings[i]);
				xmlModel.Cells.Add(openingXml);
			}
			// Sets CallUpdate on the source profile after reading it, so exporting changes this
			// flag on the model itself.
			geometryProfile.CallUpdate = true;
			// Rectangular, single tapered and double prismatic profiles need nothing beyond the
			// common data. Any profile type not listed here throws.
			if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.RECTANGULAR)
			{
			}
			else if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.SINGLE_TAPERED ||
				xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DoublePrismatic)
			{
			}
			else if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLE_TAPERED)
			{
				// Double tapered profiles also export DoubleTaperedDeepEnd, read after casting to
				// the double tapered controller.
				xmlModel.DoubleTaperedDeepEnd = ((LorvaraCellBeamDoubleTaperedGeometryProfileController)geometryProfile).DoubleTaperedDeepEnd;
			}
			else if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
			{
				// Curved profiles export the curved controller's Radius as CurvedOuterRadius.
				xmlModel.CurvedOuterRadius = ((LorvaraCellBeamCurvedGeometryProfileController)geometryProfile).Radius;
			}
			else
			{
				throw new NotSupportedException();
			}
		}

		/// <summary>
		/// Builds one XML cell from a web opening. Elongated and rectangular openings can record
		/// only horizontal plate stiffeners, circular openings record infill and ring stiffeners,
		/// and any other type throws. Diameter and distance from the left are written for every
		/// supported type.
		/// </summary>
		private LorvaraXmlCellOpening WriteOpeningData(LorvaraCellBeamWebOpeningBase opening)
		{
			var openingXml = new LorvaraXmlCellOpening();
			openingXml.OpeningType = opening.Type;
			// Rectangular openings go through the elongated opening type here, so a rectangular
			// opening with horizontal stiffeners must be an instance of
			// LorvaraCellBeamElongatedWebOpening.
			if (opening.Type == LorvaraWebOpeningType.ELONGATED || opening.Type == LorvaraWebOpeningType.RECTANGULAR)
			{
				if (opening.HasHorizStiff())
				{
					// stif_Type is set only when a horizontal stiffener exists. Otherwise it keeps
					// whatever value the new XML object starts with.
					openingXml.stif_Type = LorvaraXmlStiffTypes.HORIZPLATE;
					var elongatedOpening = ((LorvaraCellBeamElongatedWebOpening)opening);
					openingXml.HorizPlateStiff.TopPlate_Width = elongatedOpening.HorizStiff.TopPlate.Width;
					openingXml.HorizPlateStiff.TopPlate_Thk = elongatedOpening.HorizStiff.TopPlate.Thk;
					openingXml.HorizPlateStiff.BtmPlate_Width = elongatedOpening.HorizStiff.BtmPlate.Width;
					openingXml.HorizPlateStiff.BtmPlate_Thk = elongatedOpening.HorizStiff.BtmPlate.Thk;
					openingXml.HorizPlateStiff.TopAppliedSides = elongatedOpening.HorizStiff.TopAppliedSides;
					openingXml.HorizPlateStiff.BtmAppliedSides = elongatedOpening.HorizStiff.BtmAppliedSides;
				}
			}
			else if (opening.Type == LorvaraWebOpeningType.CIRCULAR)
			{
				// Infill data is written without touching stif_Type. Only a ring stiffener sets
				// stif_Type, to RING, so a circular opening with both stiffeners is marked RING
				// and carries both sets of data.
				if (opening.HasInfillStiff())
				{
					openingXml.InfilStiff.infil_Type = ((LorvaraCellBeamCircularWebOpening)opening).InfilStiff.InfilType;
					openingXml.InfilStiff.Thk = ((LorvaraCellBeamCircularWebOpening)opening).InfilStiff.Thickness;
				}
				if (opening.HasRingStiff())
				{
					openingXml.stif_Type = LorvaraXmlStiffTypes.RING;
					openingXml.RingStiff.Thk = ((LorvaraCellBeamCircularWebOpening)opening).RingStiff.Thickness;
					openingXml.RingStiff.Width = ((LorvaraCellBeamCircularWebOpening)opening).RingStiff.Width;
				}
			}
			else
			{
				throw new System.NotSupportedException();
			}
			openingXml.Diameter = opening.Diameter;
			openingXml.DistanceFromLeft = opening.DistanceFromLeft;
			return openingXml;
		}
	}
}
