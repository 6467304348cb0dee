/*
 * Builds a single cell beam's load case from its model. ConstructLoads stores the loading
 * situation and the model in the instance fields, then appends loads in a fixed order: floor
 * loads, optional beam self-weight, the beam's own direct loads, and end forces and moments. It
 * then applies combination factoring when a combination is given. Floor pressures come from
 * virtual getters and reach the beam as point loads at transverse beams, full-span line loads with
 * eccentricity torsion, and negative corrections for slab openings. Every load goes through
 * AddPointLoad or AddDistributedLoad, which drop zero values and rejected sources and stamp the
 * subclass's limit state, design situation and loading situation. The private helpers read
 * m_Model, so they only work inside ConstructLoads.
 */
using Lorvara.Core.Enums;
using System.Collections.Generic;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Composite;
using System;
using Lorvara.Core.Model;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
	/// <summary>
	/// Abstract base for load-case builders. Derived builders choose the limit state, design
	/// situation, accepted loading situation, relevant sources and floor pressures by overriding
	/// the virtual members below.
	/// </summary>
	public abstract class LorvaraCellBeamLoadBuilderBase 
	{
		/// <summary>
		/// Loading situation stamped on every created load; ConstructLoads sets it through the
		/// LoadingSituation setter before any load is built.
		/// </summary>
		protected LorvaraCellBeamLoadingSituation m_LoadingSituation = LorvaraCellBeamLoadingSituation.CBLS_None;
		/// <summary>
		/// Model of the current ConstructLoads call; it is replaced on each call, so one builder
		/// instance builds one case at a time.
		/// </summary>
		protected LorvaraSingleBeamModel m_Model;

		/// <summary>
		/// The base getter throws, and AddPointLoad and AddDistributedLoad read it for every load
		/// they create, so a concrete builder must override it.
		/// </summary>
		protected virtual LorvaraLimitState LimitState
		{
			get { throw new System.NotSupportedException(); }
		}

		/// <summary>
		/// Same rule as LimitState. It also picks the concrete-weight source in the floor helpers,
		/// where it is read as an argument even when the concrete weight is zero.
		/// </summary>
		protected virtual LorvaraDesignSituation DesignSituation
		{
			get { throw new System.NotSupportedException(); }
		}

		/// <summary>
		/// The base setter accepts only CBLS_None and throws for anything else, so with the base
		/// property ConstructLoads fails at its first step unless the caller passes CBLS_None; a
		/// subclass overrides this to admit its own situations.
		/// </summary>
		public virtual LorvaraCellBeamLoadingSituation LoadingSituation
		{
			get { return m_LoadingSituation; }
			set
			{
				if (value != LorvaraCellBeamLoadingSituation.CBLS_None)
					throw new System.NotSupportedException();
				m_LoadingSituation = value;
			}
		}

		protected LorvaraCellBeamLoadBuilderBase()
		{
		}

		/// <summary>
		/// Hook for load arrangement, empty in the base. It receives copies of one side's deck,
		/// precast, construction and concrete-weight pressures, so an override can scale or zero
		/// them per side. The imposed, screed, services, minimum dead, snow and wind pressures are
		/// never passed in and stay unarranged.
		/// </summary>
		protected virtual void ConsiderLoadArrangement(LorvaraBeamSides side, ref double dld, ref double dlp, ref double ilc, ref double dlc)
		{
		}

		/// <summary>
		/// create loads
		/// The LoadSource , LoadType, LimitState and DesignSituation are depend on requirement.
		/// </summary>
		public LorvaraLoadCaseBase ConstructLoads(string name, LorvaraCellBeamLoadingSituation loadingSituation, LorvaraSingleBeamModel model, bool includeSelfWeight)
		{
			// Passes a null combination, so the returned case is left unfactored.
			return ConstructLoads(name, loadingSituation, model, null, includeSelfWeight);
		}

		/// <summary>
		/// Loads are named by their position in the case, so the order floor, self-weight, direct,
		/// end decides each G or Q number. Factoring runs last on the whole case and requires
		/// loadComb to be a LorvaraLoadCombination, or the cast throws.
		/// </summary>
		public LorvaraLoadCaseBase ConstructLoads(string name, LorvaraCellBeamLoadingSituation loadingSituation, LorvaraSingleBeamModel model, ILorvaraLoadCombinationBase loadComb, bool includeSelfWeight)
		{
			// Goes through the virtual setter, so an unsupported situation throws here before the
			// model is stored or any load is built.
			this.LoadingSituation = loadingSituation;
			m_Model = model;
			LorvaraLoadCaseBase tmploadcase = new LorvaraLoadCaseBase();
			tmploadcase.Name = name;
			AddFloorLoads(tmploadcase);
			if (includeSelfWeight)
			{
				//beam self weight
				AddBeamSelfWeight(tmploadcase);
			}
			//direct loads
			AddDirectLoads(tmploadcase);
			// end loads
			AddEndLoads(tmploadcase);
			//combination factoring
			if (loadComb != null)
				LorvaraCellBeamLoadFactoringProvider.Instance.Factor(model, tmploadcase, (LorvaraLoadCombination)loadComb);
			return tmploadcase;
		}

		/// <summary>
		/// Returns an imposed pressure. It takes the model's reduced imposed load times the
		/// SafetyPartialLiveFactor of the combination at load case index loadcomb, then adds the
		/// full-span imposed line loads found in lc, spread over the loaded area. hasNonUDLLoads
		/// reports whether lc holds any non-floor load that cannot be folded into that pressure.
		/// </summary>
		public static double GetFactoredImposedUDLLoad(LorvaraSingleBeamModel model, int loadcomb, LorvaraLoadCaseBase lc, out bool hasNonUDLLoads)
		{
			double actualLoadedArea = model.GetBeamActualLoadedArea();
			double unfactoredUDLIL = 0;
			// The reduced imposed part is only included when the model reports a non-zero actual
			// loaded area; with zero area only the summed line loads remain.
			if (actualLoadedArea != 0)
			{
				unfactoredUDLIL = model.GetReducedImposedLoad() * model.LoadCases[loadcomb].LoadCombination.SafetyPartialLiveFactor;
			}

			hasNonUDLLoads = false;
			double imposedUDLs = 0;

			foreach (LorvaraLoadBase load in lc.GetLoads())
			{
				// A full-span force load that is not zero; only its Value1 is used below,
				// multiplied by the span, to get its total.
				bool isUDL = load.LoadType == LorvaraLoadType.LT_Force && load.IsFullUDL(model.GetSpan()) && !load.IsZero();
				// Floor and self-weight forces are skipped entirely below: they are neither summed
				// nor flagged.
				bool isFloorType = load.LoadType == LorvaraLoadType.LT_Force && (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaLoad)
																				|| load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.TransverseBeamSelfWeight)
																				|| load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight));
				bool isImposedType = load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Live)
									|| load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.SuperImposedDead);
				if (isFloorType)
				{
					continue;
				}
				if (isUDL && isImposedType)
				{
					imposedUDLs += ((LorvaraDistributedLoad)load).Value1 * model.GetSpan();
				}
				// Everything else that passes the floor filter sets the flag. That includes
				// torsion, moment, point, partial-span and zero-valued loads, and full-span loads
				// of non-imposed sources.
				if (!isUDL || !isImposedType)
				{
					hasNonUDLLoads = true;
				}
			}
			// Falls back to the beam area so the division has a denominator. Example: one direct
			// live UDL with Value1 2 on a span of 6000 sums to 12000; over an area of 3,000,000 it
			// adds 0.004 to the factored reduced imposed pressure.
			if (actualLoadedArea == 0)
				actualLoadedArea = model.GetBeamArea();
			imposedUDLs /= actualLoadedArea;
			// Only the direct line loads are divided by the area; the reduced imposed part is
			// already a pressure and is added afterwards.
			imposedUDLs += unfactoredUDLIL;
			return imposedUDLs;
		}

		/// <summary>
		/// find the applicable loads
		/// </summary>
		protected virtual bool IsRelevantLoad(LorvaraLoadSource LoadSource)
		{
			return true;
		}

		/// <summary>
		/// Decides whether a source counts toward the minimum shear degree for propping loads. Live
		/// sources always count, and additional sources count only when propped and only if they
		/// are not construction sources; all other sources do not count. Live is tested first, so a
		/// source under both Live and AdditionalLoad returns true even when unpropped.
		/// </summary>
		protected static bool ApplicableMinShearDegreeLoad(LorvaraLoadSource ls, bool propped)
		{
			// Minimum shear degree of load case for propping loads, is required for all propped cells (either with/without fingerslab),
			// is based on Imposed (live) and additional. Construction shall not be considered at this point.
			// Check whether load is an imposed (live) load
			if (ls.IsEqualOrSubTypeOf(LorvaraLoadSource.Live))
			{
				return true;
			}
			// Check whether load is an additional load
			if (ls.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalLoad))
			{
				if (!ls.IsEqualOrSubTypeOf(LorvaraLoadSource.Construction))
				{
					return propped;
				}
			}
			return false;
		}

		/// <summary>
		/// Just removing irrelevant zero loads from a load case. 
		/// e.g. redundant model loads not required for the current load case.
		/// </summary>
		/// <remarks>
		/// This may be called during <see cref="ConstructLoads(string,Lorvara.Core.Enums.LorvaraCellBeamLoadingSituation,Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel,bool)"/>
		/// </remarks>
		protected virtual void RemoveIrrelevantLoads(LorvaraLoadCaseBase loadcase)
		{
			// Zero loads are gathered first and removed in a second pass, which keeps the removal
			// out of the loop over GetLoads.
			List<LorvaraLoadBase> zeroLoadsToRemove = new List<LorvaraLoadBase>();
			foreach (LorvaraLoadBase lb in loadcase.GetLoads())
			{
				if (lb.IsZero())
				{
					zeroLoadsToRemove.Add(lb);
				}
			}
			for (int i = 0; i < zeroLoadsToRemove.Count; i++)
			{
				loadcase.RemoveLoad(zeroLoadsToRemove[i]);
			}
		}

		/// <summary>
		///	calculating and adding floor	loads
		/// </summary>
		private void AddFloorLoads(LorvaraLoadCaseBase tmploadcase)
		{
			// Turns the model's floor pressures into loads, in this order: point loads at
			// transverse beams, full-span line loads and torsion, transverse-beam self-weight, and
			// opening deductions.
			LorvaraSingleBeamModel mdl = m_Model;
			// With no transverse beams and neither side perpendicular, no floor load of any kind
			// is added, including the distributed ones below.
			if (mdl.TransverseBeams.Count == 0 && !mdl.Side1Perpendicular && !mdl.Side2Perpendicular)
				return;

			LorvaraBeamElement e = m_Model.CellBeam;
			double span = e.Span;

			double dld, dlp, ilc, ILR, ssd, scs, dLMin, snow, wdown, wup, dlc;
			// Pressures per unit area from the virtual getters; wup already carries the sign flip
			// made in CalcFloorUDL.
			CalcFloorUDL(out dld, out dlp, out ilc, out ILR, out ssd, out scs, out dLMin, out snow, out wdown, out wup, out dlc);

			// Loop through both sides and add point loads
			for (int side = 0; side < 2; side++)
			{
				double spacing;
				bool perpendicular;
				LorvaraBeamSides Side;

				if (side == 0) //Side1
				{
					perpendicular = mdl.Side1Perpendicular;
					// Side1 takes its full spacing on an edge beam and half otherwise; Side2
					// always takes half.
					spacing = mdl.IsEdge() ? mdl.FloorSide1Spacing : mdl.FloorSide1Spacing / 2;
					Side = LorvaraBeamSides.Side1;
				}
				else
				{
					perpendicular = mdl.Side2Perpendicular;
					spacing = mdl.FloorSide2Spacing / 2;
					Side = LorvaraBeamSides.Side2;
				}

				// Point loads at transverse beams only arise on non-perpendicular sides; a
				// perpendicular side is carried by the distributed loads alone.
				if (!perpendicular)
				{

					// find all tranverse beams at this side
					List<LorvaraTransverseBeam> transBeams = new List<LorvaraTransverseBeam>();
					for (int i = 0; i < mdl.TransverseBeams.Count; i++)
					{
						// A beam marked Both is collected on both passes, so it receives point
						// loads for each side's spacing.
						if (mdl.TransverseBeams[i].Side == Side
							|| mdl.TransverseBeams[i].Side == LorvaraBeamSides.Both)
							transBeams.Add(mdl.TransverseBeams[i]);
					}


					if (transBeams.Count != 0)
					{
						// Each beam's tributary length runs between the midpoints to its list
						// neighbours. The first starts at half its location and the last ends
						// halfway to the span end, so these are true tributary lengths only when
						// the list is in ascending Location. Example, span 8000 with beams at 2000
						// and 5000: beam 0 covers 1000 to 3500 (2500) and beam 1 covers 3500 to
						// 6500 (3000).
						for (int i = 0; i < transBeams.Count; i++)
						{
							double end;
							if (i == transBeams.Count - 1)
								end = (transBeams[i].Location + span) / 2;
							else
								end = (transBeams[i].Location + transBeams[i + 1].Location) / 2;

							double start;
							if (i == 0)
								start = transBeams[i].Location / 2;
							else
								start = (transBeams[i].Location + transBeams[i - 1].Location) / 2;

							double x_t = transBeams[i].Location;

							// Copies are passed, so a change made by an override stays with this
							// transverse beam and side, and off the distributed floor loads
							// computed afterwards.
							double dldSide = dld;
							double dlpSide = dlp;
							double ilcSide = ilc;
							double dlcSide = dlc;
							ConsiderLoadArrangement(Side, ref dldSide, ref dlpSide, ref ilcSide, ref dlcSide);

							// Each point load value is pressure times tributary length times this
							// side's spacing, applied at the beam's location.
							AddFloorPointLoads(tmploadcase, (end - start) * spacing, x_t, i, dldSide, dlpSide, ilcSide, ILR, ssd, scs, dLMin, snow, wdown, wup, dlcSide);
						}
					}
				}
			}

			//// Add complete distributed floor loads...

			// start with actually loaded or total area 
			double loadArea = mdl.GetBeamLoadingArea(out double spacing1, out double spacing2);

			// correct load arrangement if allowed
			double dldRight = dld;
			// Right values belong to Side1 and left values to Side2. Separate copies let
			// ConsiderLoadArrangement change one side without touching the other side or the
			// unarranged dld, dlp, ilc and dlc.
			double dlpRight = dlp;
			double ilcRight = ilc;
			double dlcRight = dlc;
			ConsiderLoadArrangement(LorvaraBeamSides.Side1, ref dldRight, ref dlpRight, ref ilcRight, ref dlcRight);

			double dldLeft = dld;
			double dlpLeft = dlp;
			double ilcLeft = ilc;
			double dlcLeft = dlc;
			ConsiderLoadArrangement(LorvaraBeamSides.Side2, ref dldLeft, ref dlpLeft, ref ilcLeft, ref dlcLeft);

			// Full-span line loads. Deck, precast, construction and concrete weight are each
			// side's arranged pressure times that side's spacing, summed over both sides; the
			// other components are multiplied by loadArea instead. Example: dld 0.003 on both
			// sides with spacings 1500 and 1500 gives a deck line load of 9.
			AddFloorDistributedLoads(tmploadcase, 0, e.Span, dldRight * spacing1 + dldLeft * spacing2,
								dlpRight * spacing1 + dlpLeft * spacing2,
								ilcRight * spacing1 + ilcLeft * spacing2,
								dlcRight * spacing1 + dlcLeft * spacing2,
								ILR * loadArea, ssd * loadArea, scs * loadArea, dLMin * loadArea, snow * loadArea, wdown * loadArea, wup * loadArea);

			// Torsion uses the difference between the sides rather than the sum, so equal
			// arrangements and spacings cancel. In the example above the deck term is 0.003 × 1500
			// − 0.003 × 1500 = 0, while zeroing Side2's construction pressure leaves ilc × 1500 to
			// be multiplied by the eccentricity.
			AddFloorTorque(tmploadcase, (dldRight * spacing1 - dldLeft * spacing2), (dlpRight * spacing1 - dlpLeft * spacing2),
								(ilcRight * spacing1 - ilcLeft * spacing2),
								(dlcRight * spacing1 - dlcLeft * spacing2),
								ILR * (spacing1 - spacing2), ssd * (spacing1 - spacing2), scs * (spacing1 - spacing2), dLMin * (spacing1 - spacing2), snow * (spacing1 - spacing2), wdown * (spacing1 - spacing2), wup * (spacing1 - spacing2));

			//// add transverse beam self weight
			for (int i = 0; i < mdl.TransverseBeams.Count; i++)
			{
				double sw1, sw2;
				// Each transverse beam yields two point loads at its location, sw1 and sw2, with
				// the same description; AddPointLoad drops either one that is zero.
				mdl.TransverseBeamSelfWeight(i, out sw1, out sw2);
				sw1 *= 1;
				sw2 *= 1;

				double location = mdl.TransverseBeams[i].Location;
				AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.TransverseBeamSelfWeight, "transferred self-weight from transverse beam No." + i, sw1, location, null);
				AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.TransverseBeamSelfWeight, "transferred self-weight from transverse beam No." + i, sw2, location, null);
			}

			//// add torsions & concentrated loads from slab openings ... (already deducted as loadArea)
			double actualSide1Spacing = mdl.FloorSide1Spacing;
			double actualSide2Spacing = mdl.FloorSide2Spacing;
			// Opening areas are clipped to the beam's loading strip before summing. With spacing
			// 3000 and an opening at Y = 1200 of width 800, the loaded width is min(1500, 2000) -
			// 1200 = 300. An opening wholly beyond half spacing gives zero or a negative width,
			// which counts as zero.
			if (mdl.SlabDetails != null && mdl.SlabDetails.SlabOpenings != null)
			{
				// Edge beams measure an opening's loaded width against the full side spacing
				// below; other beams measure it against half.
				bool isEdge = e.EdgeElement;
				// Reference area for the 1% threshold is beam spacing times span. For example,
				// 3000 × 8000 = 24,000,000, so the openings must exceed 240,000 in clipped area.
				double totalLoadArea = mdl.GetBeamSpacing() * e.Span;

				// Apply load deducting only when all openings area is more than 1% of total load area
				int count = mdl.SlabDetails.SlabOpenings.Count;
				double totalOpeningLoadedArea = 0;
				double spacing;
				// This first pass only sizes the openings: every side is included and widths are
				// always clipped to half spacing, whatever the edge or perpendicular flags.
				for (int i = 0; i < count; i++)
				{
					LorvaraSlabOpening op = mdl.SlabDetails.SlabOpenings[i];
					double opLength = op.Length;
					double opY = op.Y;
					spacing = op.Side == LorvaraSlabOpeningSide.Side1 ?
						actualSide1Spacing : actualSide2Spacing;
					// restrict opening loaded width to the beam loading area
					double opWidth = Math.Min(spacing / 2, opY + op.Width) - opY;
					totalOpeningLoadedArea += opLength * Math.Max(0, opWidth);
				}

				// Below the threshold, openings change nothing. Example: one opening of length
				// 1000 with clipped width 300 gives 300,000, which is above 240,000, so deductions
				// follow.
				if (totalOpeningLoadedArea > totalLoadArea / 100)
				{
					//Loop slabOpenings and add load considering distance till half spacing
					for (int i = 0; i < count; i++)
					{
						LorvaraSlabOpening op = mdl.SlabDetails.SlabOpenings[i];
						double start = op.X;
						double end = op.X + op.Length;
						bool side1Perpendicular = mdl.Side1Perpendicular;
						bool side2Perpendicular = mdl.Side2Perpendicular;
						double y = op.Y;
						double loadedWidthRatio;
						bool considerThisSide;

						if (op.Side == LorvaraSlabOpeningSide.Side1)
						{
							spacing = actualSide1Spacing;
							considerThisSide = side1Perpendicular;
						}
						else
						{
							spacing = actualSide2Spacing;
							considerThisSide = side2Perpendicular;
						}
						// Deductions are made only on sides marked perpendicular; openings on
						// other sides count toward the threshold but remove no load.
						if (considerThisSide)
						{
							// The ratio divides the clipped width by loadArea. A zero or negative
							// result, from an opening lying wholly beyond the limit, skips the
							// opening.
							if (isEdge)
								loadedWidthRatio = (Math.Min(spacing, y + op.Width) - y) / loadArea;
							else
								loadedWidthRatio = (Math.Min(spacing / 2, y + op.Width) - y) / loadArea;

							// start adding loads if valid.
							if (loadedWidthRatio > 0)
							{
								// Negative loads over the opening's X range cancel part of the
								// full-span floor loads. The deck term scales the unarranged dld
								// by loadArea, while precast, construction and concrete weight
								// reuse the arranged side sums from the full-span call.
								AddFloorDistributedLoads(tmploadcase, start, end, -dld * loadArea * loadedWidthRatio,
								-loadedWidthRatio * (dlpRight * spacing1 + dlpLeft * spacing2),
								-loadedWidthRatio * (ilcRight * spacing1 + ilcLeft * spacing2),
								-loadedWidthRatio * (dlcRight * spacing1 + dlcLeft * spacing2),
								-loadedWidthRatio * ILR * loadArea, -loadedWidthRatio * ssd * loadArea, -loadedWidthRatio * scs * loadArea, -loadedWidthRatio * dLMin * loadArea, -loadedWidthRatio * snow * loadArea, -loadedWidthRatio * wdown * loadArea, -loadedWidthRatio * wup * loadArea);

								// The opening's torsion correction goes through AddFloorTorque,
								// which always spans the whole beam, not just the opening's X
								// range.
								AddFloorTorque(tmploadcase, -loadedWidthRatio * (dldRight * spacing1 - dldLeft * spacing2), -loadedWidthRatio * (dlpRight * spacing1 - dlpLeft * spacing2),
								-loadedWidthRatio * (ilcRight * spacing1 - ilcLeft * spacing2),
								-loadedWidthRatio * (dlcRight * spacing1 - dlcLeft * spacing2),
								-loadedWidthRatio * ILR * (spacing1 - spacing2), -loadedWidthRatio * ssd * (spacing1 - spacing2), -loadedWidthRatio * scs * (spacing1 - spacing2), -loadedWidthRatio * dLMin * (spacing1 - spacing2), -loadedWidthRatio * snow * (spacing1 - spacing2), -loadedWidthRatio * wdown * (spacing1 - spacing2), -loadedWidthRatio * wup * (spacing1 - spacing2));
							}
						}
					}
				}
			}
		}

		/// <summary>
		/// Add point loads to a transverse beam.
		/// </summary>
		/// <param name="area">Area supported by a transverse beam</param>
		/// <param name="x_t">Location of tranverse beam</param>
		/// <param name="j">Transverse beam number</param>
		/// <param name="dld">Deck load</param>
		/// <param name="dlp">Precast units load</param>
		/// <param name="ilc">Construction load</param>
		/// <param name="ILR">Reduced imposed load</param>
		/// <param name="ssd">Nonstructural screed load</param>
		/// <param name="scs">Ceiling services and finishes load</param>
		/// <param name="dLMin">Minimum dead load</param>
		/// <param name="snow">Snow load</param>
		/// <param name="wdown">Wind down load</param>
		/// <param name="wup">Wind up load</param>
		/// <param name="dlc">Concrete weight load</param>
		private void AddFloorPointLoads(LorvaraLoadCaseBase tmploadcase,
						 double area,
						  double x_t,
						 int j,
						 double dld, double dlp, double ilc,
						 double ILR, double ssd, double scs, double dLMin, double snow, double wdown, double wup, double dlc)
		{
			// adding point loads   
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.DeckWeight, "transferred Deck Weight load by transverse  beam No." + j, dld * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.PcuWeight, "transferred Pcu Weight load by transverse  beam No." + j, dlp * area, x_t, null);
			// Imposed point loads use ILR, which ConsiderLoadArrangement never sees; only deck,
			// precast, construction and concrete weight reflect the side arrangement.
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaImposed, "transferred Imposed load by transverse  beam No." + j, ILR * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaConstruction, "transferred Construction load by transverse  beam No." + j, ilc * area, x_t, null);
			// Screed and ceiling services both map to AreaSuperImposedDead and are told apart only
			// by their description.
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaSuperImposedDead, "transferred NonStructuralScreed load  by transverse  beam No." + j, ssd * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaSuperImposedDead, "transferred CeilingServicesFinishes load  by transverse  beam No." + j, scs * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaMinDeadLoad, "transferred MinDead load  by transverse  beam No." + j, dLMin * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaNormalSnow, "transferred Snow load  by transverse  beam No." + j, snow * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaWindDown, "transferred WindDown load  by transversed beam No." + j, wdown * area, x_t, null);
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaWindUp, "transferred WindUp load  by transverse   beam No." + j, wup * area, x_t, null);
			// Concrete weight counts as construction only in an accidental design situation under
			// the DC_PD6687_2010 design code, and as dead otherwise. DesignSituation is read for
			// this choice before AddPointLoad can drop a zero dlc.
			AddPointLoad(tmploadcase, LorvaraLoadType.LT_Force, (DesignSituation == LorvaraDesignSituation.DS_Accidental && m_Model.DesignCode == LorvaraDesignCodeType.DC_PD6687_2010) ? LorvaraLoadSource.ConcreteWeightAsConstruction : LorvaraLoadSource.ConcreteWeightAsDead, "transferred ConcreteWeight load  by transverse  beam No." + j, dlc * area, x_t, null);
		}

		/// <summary>
		/// Add floor torsion
		/// </summary>
		private void AddFloorTorque(LorvaraLoadCaseBase tmploadcase, double dld, double dlp, double ilc, double dlc, double ILR, double ssd, double scs, double dLMin, double snow, double wdown, double wup)
		{
			// Each component becomes a uniform torsion of eccentricity times line load over the
			// whole span, from 0 to GetSpan(); a negative component yields negative torsion.
			double e = m_Model.GetFloorEccentricity();
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.DeckWeight, "torsion from deck weight", e * dld, e * dld, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.PcuWeight, "torsion from pc weight", e * dlp, e * dlp, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaImposed, "torsion from Imposed load ", e * ILR, e * ILR, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaConstruction, "torsion from construction", e * ilc, e * ilc, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaSuperImposedDead, "torsion from NonStructuralScreed load ", e * ssd, e * ssd, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaSuperImposedDead, "torsion from CeilingServicesFinishes load ", e * scs, e * scs, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaMinDeadLoad, "torsion from MinDead load ", e * dLMin, e * dLMin, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaNormalSnow, "torsion from Snow load  ", e * snow, e * snow, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaWindDown, "torsion from WindDown load ", e * wdown, e * wdown, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, LorvaraLoadSource.AreaWindUp, "torsion from WindUp load ", e * wup, e * wup, 0, m_Model.GetSpan(), null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LtTorsion, (DesignSituation == LorvaraDesignSituation.DS_Accidental && m_Model.DesignCode == LorvaraDesignCodeType.DC_PD6687_2010) ? LorvaraLoadSource.ConcreteWeightAsConstruction : LorvaraLoadSource.ConcreteWeightAsDead, "torsion from Concrete Weight", e * dlc, e * dlc, 0, m_Model.GetSpan(), null);
		}

		/// <summary>
		/// Add distributed floor loads  
		/// </summary>
		private void AddFloorDistributedLoads(LorvaraLoadCaseBase tmploadcase,
													   double x1,
													   double x2,
														double dld,
												 double dlp,
												 double ilc,
												 double dlc,
												 double ILR,
												 double ssd,
												 double scs,
												 double dLMin,
												 double snow,
												 double wdown,
												 double wup)
		{
			// Uniform force loads between x1 and x2, one per component, in a fixed order that
			// fixes their G or Q numbers; AddDistributedLoad drops zero components.
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.DeckWeight, "transferred Deck Weight load ", dld, dld, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.PcuWeight, "transferred Pcu Weight load ", dlp, dlp, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaImposed, "transferred Imposed load ", ILR, ILR, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaConstruction, "transferred Construction load ", ilc, ilc, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaSuperImposedDead, "transferred NonStructuralScreed load ", ssd, ssd, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaSuperImposedDead, "transferred CeilingServicesFinishes load ", scs, scs, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaMinDeadLoad, "transferred MinDead load ", dLMin, dLMin, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaNormalSnow, "transferred Snow load  ", snow, snow, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaWindDown, "transferred WindDown load ", wdown, wdown, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.AreaWindUp, "transferred WindUp load ", wup, wup, x1, x2, null);
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, (DesignSituation == LorvaraDesignSituation.DS_Accidental && m_Model.DesignCode == LorvaraDesignCodeType.DC_PD6687_2010) ? LorvaraLoadSource.ConcreteWeightAsConstruction : LorvaraLoadSource.ConcreteWeightAsDead, "transferred ConcreteWeight", dlc, dlc, x1, x2, null);

		}

		/// <summary>
		/// The LoadSource , LoadType, LimitState and DesignSituation are depend on requirement.
		/// </summary>
		private void AddPointLoad(LorvaraLoadCaseBase tmploadcase, LorvaraLoadType loadType, LorvaraLoadSource loadSource, string description, double value, double location, object tag)
		{
			// Zero values and sources rejected by IsRelevantLoad are dropped before any object is
			// made, so they neither appear in the case nor consume a name number.
			if (value == 0 || !IsRelevantLoad(loadSource))
				return;
			LorvaraPointLoad loadpt = new LorvaraPointLoad();
			loadpt.LoadSource = loadSource;
			// Wind sources point horizontally and all others vertically; this applies to every
			// load type passed in, moments from AddEndLoads included.
			loadpt.LoadDirection = loadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Wind) ? LorvaraLoadDirection.LD_HORZ : LorvaraLoadDirection.LD_VERT;
			loadpt.LoadType = loadType;
			loadpt.DesignSituation = this.DesignSituation;
			loadpt.LimitState = this.LimitState;
			loadpt.LoadingSituation = this.LoadingSituation;
			loadpt.Description = description;
			loadpt.Value = value;
			loadpt.Location = location;
			loadpt.Tag = tag;
			// The number is the count of loads already in the case plus one, shared by G and Q
			// names: the third load added is G3 or Q3, depending on its source.
			if (loadpt.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Variable))
			{
				loadpt.Name = "Q" + (tmploadcase.GetLoads().Length + 1);
			}
			else
			{
				loadpt.Name = "G" + (tmploadcase.GetLoads().Length + 1);
			}
			tmploadcase.Addload(loadpt);
		}

		/// <summary>
		///  Add Distributed load
		/// </summary>
		private void AddDistributedLoad(LorvaraLoadCaseBase tmploadcase, LorvaraLoadType loadType, LorvaraLoadSource loadSource, string description, double value1, double value2, double location1, double location2, object tag)
		{
			// A distributed load is dropped only when both end values are zero; a load with one
			// zero end is kept.
			if ((value1 == 0 && value2 == 0) || !IsRelevantLoad(loadSource))
				return;
			LorvaraDistributedLoad loadpt = new LorvaraDistributedLoad();
			loadpt.LoadSource = loadSource;
			// Only force and torsion types are accepted. Any other type, such as a distributed
			// moment copied by AddDirectLoads, throws NotSupportedException.
			if (loadType == LorvaraLoadType.LT_Force)
			{
				loadpt.LoadDirection = loadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Wind) ? LorvaraLoadDirection.LD_HORZ : LorvaraLoadDirection.LD_VERT;
			}
			else if (loadType == LorvaraLoadType.LtTorsion)
			{
				loadpt.LoadDirection = LorvaraLoadDirection.LD_Torsion;
			}
			else
			{
				throw new NotSupportedException();
			}
			loadpt.LoadType = loadType;
			loadpt.DesignSituation = this.DesignSituation;
			loadpt.LimitState = this.LimitState;
			loadpt.Description = description;
			loadpt.LoadingSituation = this.LoadingSituation;
			loadpt.Value1 = value1;
			loadpt.Value2 = value2;
			loadpt.Location1 = location1;
			loadpt.Location2 = location2;
			loadpt.Tag = tag;
			if (loadpt.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Variable))
			{
				loadpt.Name = "Q" + (tmploadcase.GetLoads().Length + 1);
			}
			else
			{
				loadpt.Name = "G" + (tmploadcase.GetLoads().Length + 1);
			}
			tmploadcase.Addload(loadpt);
		}

		/// <summary>
		/// Add beam self weight
		/// </summary>
		private void AddBeamSelfWeight(LorvaraLoadCaseBase tmploadcase)
		{
			LorvaraBeamElement e = m_Model.CellBeam;
			// Full-span uniform self-weight from the model; a zero weight adds nothing.
			double beamWeight = m_Model.GetBeamWeightLoad();
			beamWeight = 1 * beamWeight;
			if (beamWeight == 0)
				return;
			AddDistributedLoad(tmploadcase, LorvaraLoadType.LT_Force, LorvaraLoadSource.BeamSelfWeight, "self weight", beamWeight, beamWeight, 0, e.Span, null);
		}

		/// <summary>
		/// Add Direct loads
		/// </summary>
		private void AddDirectLoads(LorvaraLoadCaseBase tmploadcase)
		{
			LorvaraLoadBase lb;
			// direct loads
			LorvaraObjCollectionBase<LorvaraLoadBase> loads = m_Model.CellBeam.Loads;
			// Copies each load held on the beam element into the case, with a description
			// beginning with additional. Loads that are neither distributed nor point loads are
			// ignored.
			for (int i = 0; i < loads.Count; i++)
			{
				lb = loads[i];

				double dWindSideFactor = 1.0;
				// WindUp sources enter with their sign reversed, matching the negated wup floor
				// pressure in CalcFloorUDL.
				if (lb.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.WindUp))
					dWindSideFactor = -dWindSideFactor;
				
				if (lb is LorvaraDistributedLoad)
				{
					LorvaraDistributedLoad load = (LorvaraDistributedLoad)lb;
					double value1 = load.Value1 * dWindSideFactor * 1;
					double value2 = load.Value2 * dWindSideFactor * 1;
					double location1 = load.Location1;
					double location2 = load.Location2;
					AddDistributedLoad(tmploadcase, lb.LoadType, lb.LoadSource, "additional " + lb.LoadSource + " load", value1, value2, location1, location2, null);
				}
				if (lb is LorvaraPointLoad)
				{
					LorvaraPointLoad load = (LorvaraPointLoad)lb;
					double value = load.Value * dWindSideFactor;
					double location = load.Location;
					AddPointLoad(tmploadcase, lb.LoadType, lb.LoadSource, "additional " + lb.LoadSource + " load", value, location, null);
				}
			}
		}

		/// <summary>
		/// Add End loads
		/// </summary>
		private void AddEndLoads(LorvaraLoadCaseBase tmploadcase)
		{
			// Adds horizontal forces, then left end moments, then right end moments from the beam
			// element. Dead, superdead, live and construction values are always added; normal
			// snow, exceptional snow, wind down and wind up values are added only for the
			// end-propped construction type.
			LorvaraPointLoad load;
			LorvaraBeamElement e = m_Model.CellBeam;
			// HORIZFORCE
			// dead
			load = e.HorizForce_dead;
			// Horizontal forces carry the tag NodalLoad; AddPointLoad drops zero values here like
			// any other load.
			AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// superdead
			load = e.HorizForce_superdead;
			AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// NormalSnow
			load = e.HorizForce_NoramlSnow;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// ExceptionalSnow
			load = e.HorizForce_ExSnow;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// winddown
			load = e.HorizForce_winddown;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// windup
			load = e.HorizForce_windup;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// live
			load = e.HorizForce_live;
			AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");

			// construction
			load = e.HorizForce_construction;
			AddEndLoad(tmploadcase, LorvaraLoadType.LT_Force, load.LoadSource, "", load.Value, "NodalLoad");


			// MOMENT
			// live
			load = e.LeftEndMoment_live;
			// Left end moments are negated and tagged Left, while right end moments below keep
			// their stored sign and are tagged Right. A stored value of 5 at both ends becomes -5
			// on the left and 5 on the right.
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// dead
			load = e.LeftEndMoment_dead;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// superdead
			load = e.LeftEndMoment_superdead;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// NormalSnow
			load = e.LeftEndMoment_NoramlSnow;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// ExceptionalSnow
			load = e.LeftEndMoment_ExSnow;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// winddown
			load = e.LeftEndMoment_winddown;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// windup
			load = e.LeftEndMoment_windup;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");

			// construction
			load = e.LeftEndMoment_construction;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "left end moment", -load.Value, "Left");


			// MOMENT_R
			// live
			load = e.RightEndMoment_live;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// dead
			load = e.RightEndMoment_dead;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// superdead
			load = e.RightEndMoment_superdead;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// NormalSnow
			load = e.RightEndMoment_NormalSnow;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// ExceptionalSnow
			load = e.RightEndMoment_ExSnow;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// winddown
			load = e.RightEndMoment_winddown;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// windup
			load = e.RightEndMoment_windup;
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell)
				AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");

			// construction
			load = e.RightEndMoment_construction;
			AddEndLoad(tmploadcase, LorvaraLoadType.LtMoment, load.LoadSource, "right end moment", load.Value, "Right");
		}

		/// <summary>
		/// Add end load using AddpointLoad
		/// </summary>
		private void AddEndLoad(LorvaraLoadCaseBase tmploadcase, LorvaraLoadType loadType, LorvaraLoadSource loadSource, string description, double value, object tag)
		{
			// End loads all use location -1, so only the tag string separates left, right and
			// nodal loads.
			AddPointLoad(tmploadcase, loadType, loadSource, description, value, -1, tag);
		}

		/// <summary>
		/// override this to change the way the concrete weight is calculated
		/// </summary>
		protected virtual double CalcConcreteWeight(bool wetConcrete)
		{
			// Delegates to the model's calculation, passing the wet-concrete flag through.
			return m_Model.CalcConcreteWeight(wetConcrete);
		}

		/// <summary>
		/// Collects every floor pressure through the virtual getters, so a subclass can change any
		/// one component without rewriting AddFloorLoads.
		/// </summary>
		protected virtual void CalcFloorUDL(out double dld, out double dlp, out double ilc, out double ILR, out double ssd, out double scs, out double dLMin, out double snow, out double wdown, out double wup, out double dlc)
		{
			dld = GetDeckWeightLoad();

			// The precast weight includes in-situ concrete or not as IncludeInsituCon decides.
			dlp = GetPcuWeightLoad(IncludeInsituCon());

			ilc = GetConstructionLoad();

			ILR = GetReducedImposedLoad();

			ssd = GetNonStructuralScreedLoad();

			scs = GetCeilingServiecesFinishesLoad();

			dLMin = GetMinDeadLoad();

			snow = GetSnowLoad();

			wdown = GetWindDownLoad();

			// Wind up is negated here, so it enters the floor loads with the opposite sign to the
			// value returned by GetWindUpLoad.
			wup = -GetWindUpLoad();

			// The base GetConcreteWeight returns zero, so concrete-weight floor loads only appear
			// when a subclass overrides it.
			dlc = GetConcreteWeight();
		}

		protected virtual double GetConstructionLoad()
		{
			return m_Model.ConstructionLoad;
		}

		protected virtual double GetSnowLoad()
		{
			// if construction type is unpropped we don't apply any snow load.
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_Unpropped_cell)
				return 0;
			return m_Model.SnowLoad;
		}

		protected virtual double GetNonStructuralScreedLoad()
		{
			// if construction type is end propped we don't apply any Non Structural Screed load
			//  If slab type is Hyntd, none will apply.
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell ||
				m_Model.SlabDetails.SlabType == LorvaraSlabType.ST_Hyntd)
				return 0;
			return m_Model.NonStrcturalScreedLoad;
		}

		protected virtual double GetConcreteWeight()
		{
			return 0;
		}

		protected virtual double GetWindDownLoad()
		{
			// if construction type is unpropped we don't apply Wind Load
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_Unpropped_cell)
				return 0;
			return m_Model.WindDownLoad;
		}

		protected virtual double GetWindUpLoad()
		{
			// if construction type is unpropped we don't apply Wind Load
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_Unpropped_cell)
				return 0;
			return m_Model.WindUpLoad;
		}

		protected virtual double GetCeilingServiecesFinishesLoad()
		{
			return m_Model.CeilingServiecesFinishesLoad;
		}


		protected virtual double GetReducedImposedLoad()
		{
			return m_Model.GetReducedImposedLoad();
		}

		protected virtual double GetDeckWeightLoad()
		{
			double dld = 0;
			// if construction type is end propped we don't apply any weights
			// if slab type not conc deck, none will apply.
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell ||
				m_Model.SlabDetails.SlabType == LorvaraSlabType.ST_Hyntd)
				dld = 0;
			else if (m_Model.SlabDetails.SlabType == LorvaraSlabType.ST_ConcreteDecking)
			{
				// Only concrete decking has a deck weight; other slab types keep zero.
				dld = ((LorvaraConcreteDeckingSlab)m_Model.SlabDetails).Deck.Weight;
				// Converts kN/m² to N/mm²; for example, a deck of 3 kN/m² gives 0.003.
				dld = LorvaraUnitConverter.kNOverM2ToNOverMM2(dld);
			}
			return dld;
		}

		protected virtual double GetPcuWeightLoad(bool includeInsituCon)
		{
			double dlp = 0;
			// if construction type is end propped we don't apply any weights
			// if slab type not prefab types, none will apply.
			if (m_Model.ConstructionType == LorvaraCellBeamConstructionType.CCT_End_propped_cell ||
				m_Model.SlabDetails.SlabType == LorvaraSlabType.ST_Hyntd)
				dlp = 0;
			else if (m_Model.IsPrecastSlab())
			{
				// Only precast slabs get a weight, taken from the model's modified weight with the
				// in-situ flag; other slab types give zero.
				dlp = m_Model.GetPcuModifiedWeightLoad(includeInsituCon);
			}
			return dlp;
		}

		protected virtual double GetMinDeadLoad()
		{
			return m_Model.MinDeadLoad;
		}

		protected virtual bool IncludeInsituCon()
		{
			// Base builders include in-situ concrete in the precast weight; an override returning
			// false excludes it.
			return true;
		}
	}
}
