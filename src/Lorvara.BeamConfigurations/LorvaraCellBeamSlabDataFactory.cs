/*
 * Creates composite slab objects of a chosen slab type and fills them from slab resource data,
 * either data passed in as a template or defaults fetched from LorvaraDefaultModelDataProvider for
 * the model template, beam type, design code and annex. Resource data is applied only when its
 * SlabType equals the slab's. The private chain runs ResetSlabData, then the per-type reset, then
 * ResetConcreteSlabDetails and ResetConcreteTypeDetails, writing values in a fixed order in which
 * later steps can overwrite earlier ones. The public ResetDeckDetails, ResetUnitDetails and
 * ResetConcreteTypeDetails refresh one part of an existing slab, falling back to defaults when the
 * template does not match.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// Has no fields; every member is static.
    /// </summary>
    public class LorvaraCellBeamSlabDataFactory
    {
        /// <summary>
        /// Each listed slab type maps to one slab class. Reset and ResetSlabData later read that
        /// object's own SlabType to choose their casts, so the class has to report the type
        /// requested here.
        /// </summary>
        public static LorvaraSlabBase CreateNew(LorvaraSlabType slabType, LorvaraCellBeamSingleBeamModelTemplate modelTemplate, LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType, LorvaraCellBeamSlabResourceData templateData)
        {

            LorvaraSlabBase slab = null;
            if (slabType == LorvaraSlabType.NoSlab)
            {
                slab = new LorvaraNoSlab();
            }
            else if (slabType == LorvaraSlabType.Solid)
            {
                slab = new LorvaraConcreteSlabBase();
            }
            else if (slabType == LorvaraSlabType.ConcreteDecking)
            {
                slab = new LorvaraConcreteDeckingSlab();
            }
            else if (slabType == LorvaraSlabType.SolidPrecast)
            {
                slab = new LorvaraSolidPUConcreteSlab();
            }
            else if (slabType == LorvaraSlabType.HollowCorePrecast)
            {
                slab = new LorvaraHollowCorePUConcreteSlab();
            }

            // Template data of a different slab type is not used; the defaults are applied
            // instead.
            if (templateData != null && templateData.SlabType == slabType)
            {
                Reset(slab, templateData);
            }
            else
            {
                // Defaults are also taken when templateData is null. For NoSlab this lookup still
                // runs, but Reset returns before using its result.
                var slabdata = LorvaraDefaultModelDataProvider.GetSlabData(slabType, modelTemplate, beamModelType, designCode, ecAnnexType);
                Reset(slab, slabdata);
            }
            return slab;
        }

        /// <summary>
        /// Returns without change for a NoSlab slab, for null data or for data of another slab
        /// type; otherwise ResetSlabData does the work and repeats the type check.
        /// </summary>
        public static void Reset(LorvaraSlabBase slab, LorvaraCellBeamSlabResourceData templateSlab)
        {
            if (slab.SlabType == LorvaraSlabType.NoSlab)
            {
                return;
            }
            LorvaraSlabType slabType = slab.SlabType;
            if (templateSlab == null || slabType != templateSlab.SlabType)
            {
                return;
            }
            // The cast holds because every slab type other than NoSlab built here derives from
            // LorvaraConcreteSlabBase.
            ResetSlabData((LorvaraConcreteSlabBase)slab, templateSlab);
        }

        /// <summary>
        /// Copies thirteen deck properties one by one; both arguments must be non-null. The
        /// Standard and Propped flags are not copied here; ResetDeckSlab sets them on the slab
        /// itself.
        /// </summary>
        public static void ResetDeckFromResourceData(LorvaraSteelDeck to, LorvaraCellBeamSteelDeckResourceData steeldeck)
        {
            to.Country = steeldeck.Country;
            to.PublicId = steeldeck.PublicId;
            to.CrestWidth = steeldeck.CrestWidth;
            to.Name = steeldeck.Name;
            to.OverallDepthExcludingCrestStiffener = steeldeck.OverallDepthExcludingCrestStiffener;
            to.OverallDepthIncludingCrestStiffener = steeldeck.OverallDepthIncludingCrestStiffener;
            to.SheetThickness = steeldeck.SheetThickness;
            to.TroughSpacing = steeldeck.TroughSpacing;
            to.TroughWidth = steeldeck.TroughWidth;
            to.Weight = steeldeck.Weight;
            to.YieldingStrength = steeldeck.YieldingStrength;
            to.Continuous = steeldeck.Continuous;
            to.IncludeAsReinf = steeldeck.IncludeAsReinf;
        }
		
		/// <summary>
		/// The five unit fields are copied for any precast slab, the cell geometry only for a
		/// hollow-core slab.
		/// </summary>
		public static void ResetPCUnitFromResourceData(LorvaraPUConcreteSlab to, LorvaraCellBeamPCUnitResourceData pcUnit)
		{
			to.Manufacturer = pcUnit.Manufacturer;
			to.PublicId = pcUnit.PublicId;
			to.UnitDepth = pcUnit.UnitDepth;
			to.UnitWeight = pcUnit.UnitWeight;
			to.UnitName = pcUnit.UnitName;
			
			if(to is LorvaraHollowCorePUConcreteSlab)
			{
				((LorvaraHollowCorePUConcreteSlab)to).UnitBreadth = pcUnit.UnitBreadth;
                ((LorvaraHollowCorePUConcreteSlab)to).CellBreadth = pcUnit.CellBreadth;
                ((LorvaraHollowCorePUConcreteSlab)to).CellDepth =  pcUnit.CellDepth;
                ((LorvaraHollowCorePUConcreteSlab)to).CellEdgeDistance = pcUnit.CellEdgeDistance;
                ((LorvaraHollowCorePUConcreteSlab)to).CellPitch = pcUnit.CellPitch;
                ((LorvaraHollowCorePUConcreteSlab)to).EndShearRes = pcUnit.EndShearRes;
                ((LorvaraHollowCorePUConcreteSlab)to).ConcreteInfillWidth = pcUnit.ConcreteInfillWidth;

				// PCUBarCentres is derived from the cell pitch and replaces the earlier value; in
				// ResetPcSlab this overwrites the template PCUBarCentres copied by
				// ResetConcreteSlabDetails, while a solid precast slab keeps the copied value.
				to.PCUBarCentres = LorvaraDefaultModelDataProvider.GetDefaultHollowcoreBarCentres(pcUnit.CellPitch);
            }
			
        }

        /// <summary>
        /// Yields the same bar centres that ResetPCUnitFromResourceData sets for a hollow-core unit
        /// with this cell pitch.
        /// </summary>
        public static void ResetBarCentres(LorvaraPUConcreteSlab to, double cellPitch)
        {
            to.PCUBarCentres = LorvaraDefaultModelDataProvider.GetDefaultHollowcoreBarCentres(cellPitch);
        }
		
		/// <summary>
		/// Three outcomes: the template deck is copied when the template is for this slab type and
		/// its Standard flag equals the slab's StandardDeck; otherwise a standard deck takes the
		/// default standard deck for the beam type and annex; a non-standard deck with no matching
		/// template keeps its current values.
		/// </summary>
		public static void ResetDeckDetails(LorvaraConcreteDeckingSlab slab, 
												LorvaraCellBeamSingleBeamModelTemplate modelTemplate, 
												LorvaraCellBeamSingleBeamModelType beamModelType, 
												LorvaraDesignCodeType designCode, 
												LorvaraECAnnexType ecAnnexType,
												LorvaraCellBeamSlabResourceData templateData)
        {
            LorvaraSlabType slabType = slab.SlabType;
            bool stdDeck = slab.StandardDeck;
            if (templateData != null && slabType == templateData.SlabType && templateData.Deck.Standard == stdDeck)
			{
			    ResetDeckFromResourceData(slab.Deck, templateData.Deck);	
			}
			else if (stdDeck)
            {
                var deck = LorvaraDefaultModelDataProvider.GetDefaultStandardDeck(beamModelType, ecAnnexType);
                ResetDeckFromResourceData(slab.Deck, deck);
            }

			// Runs after either copy, so a non-standard deck ends with DeckPublicId 0 on every
			// path.
			if(!stdDeck)
			{
				slab.DeckPublicId = 0;
			}

        }
		
		/// <summary>
		/// Follows ResetDeckDetails for precast units: a matching template's PCData wins, else a
		/// standard unit takes the default unit for its slab type, else the unit is left as it is.
		/// </summary>
		public static void ResetUnitDetails(LorvaraPUConcreteSlab slab,
												LorvaraCellBeamSingleBeamModelTemplate modelTemplate, 
												LorvaraCellBeamSingleBeamModelType beamModelType, 
												LorvaraDesignCodeType designCode, 
												LorvaraECAnnexType ecAnnexType,
												LorvaraCellBeamSlabResourceData templateData)
        {
            LorvaraSlabType slabType = slab.SlabType;
            bool stdUnit = slab.Standard;
            if (templateData != null && slabType == templateData.SlabType && templateData.PCData.Standard == stdUnit)
			{
			    ResetPCUnitFromResourceData(slab, templateData.PCData);	
			}
			else if (stdUnit)
            {
                var unit = LorvaraDefaultModelDataProvider.GetDefaultStandardPCUnit(slabType);
                ResetPCUnitFromResourceData(slab, unit);
            }

			// Comes after the copy, which sets PublicId from the data, so a non-standard unit ends
			// with PublicId 0 whichever path ran.
			if(!stdUnit)
			{
				slab.PublicId = 0;
			}

        }


        /// <summary>
        /// Fills concrete properties from the first of three sources whose concrete type equals the
        /// slab's: the template when it is for this slab type, then the default slab data, then the
        /// per-type lookup for the design code and annex. A slab that is not a
        /// LorvaraConcreteSlabBase is left unchanged, and resetModularRatio false keeps the current
        /// AlphaS and AlphaL on every path.
        /// </summary>
        public static void ResetConcreteTypeDetails(LorvaraSlabBase slab, 
                                                        LorvaraCellBeamSingleBeamModelTemplate modelTemplate, 
                                                        LorvaraCellBeamSingleBeamModelType beamModelType, 
                                                        LorvaraDesignCodeType designCode, 
                                                        LorvaraECAnnexType ecAnnexType,
                                                        bool resetModularRatio,
                                                        LorvaraCellBeamSlabResourceData templateSlab)
        {
            LorvaraSlabType slabType = slab.SlabType;
            if (!(slab is LorvaraConcreteSlabBase))
            {
                return;
            }

            if(templateSlab != null && slabType == templateSlab.SlabType && ((LorvaraConcreteSlabBase)slab).ConcreteType == templateSlab.ConcreteType)
            {
                ResetConcreteTypeDetails((LorvaraConcreteSlabBase)slab, resetModularRatio, templateSlab);
            }
            else
            {
                var defaultSlabData = LorvaraDefaultModelDataProvider.GetSlabData(slabType, modelTemplate, beamModelType, designCode, ecAnnexType);
                if (defaultSlabData.ConcreteType == ((LorvaraConcreteSlabBase)slab).ConcreteType)
                {
                    ResetConcreteTypeDetails((LorvaraConcreteSlabBase)slab, resetModularRatio, defaultSlabData);
                }
                else
                {
                    // Neither the template nor the default slab data uses this concrete type, so
                    // its values come from ConcreteTypeDetails for that type alone.
                    double cubeStrength, cylinderStrength, wetdensity, drydensity, alphaS, alphaL;
                    string concreteType;
                    LorvaraDefaultModelDataProvider.ConcreteTypeDetails(((LorvaraConcreteSlabBase)slab).ConcreteType, designCode, ecAnnexType, out cylinderStrength, out cubeStrength, out concreteType, out wetdensity, out drydensity, out alphaS, out alphaL);
                    ResetConcreteTypeDetails((LorvaraConcreteSlabBase)slab, resetModularRatio, cylinderStrength, cubeStrength, concreteType, wetdensity, drydensity, alphaS, alphaL);
                }
            }
        }



        /// <summary>
        /// The type checks are separate ifs, but at most one can match. Each cast relies on the
        /// slab class agreeing with its SlabType; a solid slab needs no cast and goes through the
        /// base-class path.
        /// </summary>
        private static void ResetSlabData(LorvaraConcreteSlabBase to, LorvaraCellBeamSlabResourceData from)
        {
            LorvaraSlabType slabType = to.SlabType;
            if(from == null || slabType != from.SlabType)
			{
				return;
			}
            if (slabType == LorvaraSlabType.Solid)
            {
                ResetSolidSlab(to, from);
            }
            if (slabType == LorvaraSlabType.ConcreteDecking)
            {
                ResetDeckSlab((LorvaraConcreteDeckingSlab)to, from);
            }
            if (slabType == LorvaraSlabType.SolidPrecast)
            {
                ResetPcSlab((LorvaraSolidPUConcreteSlab)to, from);
            }
            if (slabType == LorvaraSlabType.HollowCorePrecast)
            {
                ResetPcSlab((LorvaraHollowCorePUConcreteSlab)to, from);
            }
        }


        /// <summary>
        /// Concrete details first, then the deck flags, then the deck values; from.Deck must be
        /// non-null.
        /// </summary>
        private static void ResetDeckSlab(LorvaraConcreteDeckingSlab slab, LorvaraCellBeamSlabResourceData from)
        {
            ResetConcreteSlabDetails(slab, from);

            slab.StandardDeck = from.Deck.Standard;
            slab.ProppedDeck = from.Deck.Propped;
            ResetDeckFromResourceData(slab.Deck, from.Deck);
        }

        /// <summary>
        /// Standard is set before the unit is copied; for a hollow-core slab the unit copy also
        /// replaces the PCUBarCentres that ResetConcreteSlabDetails just wrote.
        /// </summary>
        private static void ResetPcSlab(LorvaraPUConcreteSlab slab, LorvaraCellBeamSlabResourceData from)
        {
            ResetConcreteSlabDetails(slab, from);

            slab.Standard = from.PCData.Standard;
            ResetPCUnitFromResourceData(slab, from.PCData);
        }

        private static void ResetSolidSlab(LorvaraConcreteSlabBase slab, LorvaraCellBeamSlabResourceData from)
        {
            ResetConcreteSlabDetails(slab, from);
        }

        /// <summary>
        /// ConcreteType is set before the concrete values are copied, and modular ratios are always
        /// reset on this path, so template data fully replaces AlphaS and AlphaL.
        /// </summary>
        private static void ResetConcreteSlabDetails(LorvaraConcreteSlabBase slab, LorvaraCellBeamSlabResourceData from)
        {
            slab.Depth = from.Depth;
            slab.ConcreteType = from.ConcreteType;
            ResetConcreteTypeDetails(slab, true, from);
            slab.Meshpy = from.Meshpy;
            slab.MeshArea = from.MeshArea;
            slab.BearingLength = from.BearingLength;
            slab.PCUBarDia = from.PCUBarDia;
            slab.PCUBarCentres = from.PCUBarCentres;
            slab.PCUReinfYield = from.PCUReinfYield;
            slab.EnPlugType = from.EnPlugType;
        }

        /// <summary>
        /// Copies the concrete values without checking ConcreteType; the public overload checks the
        /// type match before calling this.
        /// </summary>
        private static void ResetConcreteTypeDetails(LorvaraConcreteSlabBase slab, bool resetModularRatio, LorvaraCellBeamSlabResourceData from)
        {
            slab.ConcreteWetDensity = from.ConcreteWetDensity;
            slab.ConcreteDryDensity = from.ConcreteDryDensity;
            slab.ConcreteGrade = from.ConcreteGrade;
            slab.CubeStrength = from.CubeStrength;
            slab.CylinderStrength = from.CylinderStrength;
            if (resetModularRatio)
            {
                slab.AlphaS = from.AlphaS;
                slab.AlphaL = from.AlphaL;
            }
        }

        /// <summary>
        /// Makes the same writes as the resource-data overload, taking each value as its own
        /// argument in the listed order.
        /// </summary>
        private static void ResetConcreteTypeDetails(LorvaraConcreteSlabBase slab, bool resetModularRatio,
                                                        double ConcreteWetDensity,
                                                        double ConcreteDryDensity,
                                                        string ConcreteGrade,
                                                        double cubeStrength,
                                                        double cylinderStrength,
                                                        double AlphaS,
                                                        double AlphaL)
        {

            slab.ConcreteWetDensity = ConcreteWetDensity;
            slab.ConcreteDryDensity = ConcreteDryDensity;
            slab.ConcreteGrade = ConcreteGrade;
            slab.CubeStrength = cubeStrength;
            slab.CylinderStrength = cylinderStrength;
            if (resetModularRatio)
            {
                slab.AlphaS = AlphaS;
                slab.AlphaL = AlphaL;
            }
        }
    }
}
