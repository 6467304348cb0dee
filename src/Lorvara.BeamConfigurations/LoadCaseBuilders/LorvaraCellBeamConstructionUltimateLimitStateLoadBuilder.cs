/*
 * Builds the ultimate limit state loads for the construction stage of a cell beam through one
 * shared builder. A caller first sets LoadingSituation to one of eight accepted situations, and
 * the weight overrides, IsRelevantLoad and ConsiderLoadArrangement all read it. Deck, PcuWeight
 * and concrete weights are halved for a propped deck. ConsiderLoadArrangement picks one side of
 * the beam and zeroes selected loads per side, routing by beam type to two arrangement methods.
 */
using System;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    public class LorvaraCellBeamConstructionUltimateLimitStateLoadBuilder : LorvaraCellBeamLoadBuilderBase
    {
        /// <summary>
        /// Shared builder; ConstULSHasDirectLoadWithEcc builds through this field, not through the
        /// object it is called on.
        /// </summary>
        public static LorvaraCellBeamConstructionUltimateLimitStateLoadBuilder Instance = new LorvaraCellBeamConstructionUltimateLimitStateLoadBuilder();

        public override LorvaraCellBeamLoadingSituation LoadingSituation
        {
            get
            {
                return m_LoadingSituation;
            }
            set
            {
                // Any of the eight listed situations is stored. Any other throws
                // NotSupportedException and leaves the stored value unchanged.
                if (value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToHCBeam &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamParallelToSpan &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamParallelToHCBeam &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC1Way &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC2Way &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropAfterHardeningOfConcrete &&
                    value != LorvaraCellBeamLoadingSituation.ConstULSwAdDEccLatCompositeUnpropAfterHardeningOfConcrete)
                    throw new NotSupportedException();

                m_LoadingSituation = value;
            }
        }

        /// <summary>
        /// Builds the loads on the shared Instance, so that builder's state is used. Returns true
        /// at the first non-null Direct load whose source is AdditionalLoad or a subtype of it; an
        /// empty load list gives false.
        /// </summary>
        public bool ConstULSHasDirectLoadWithEcc(LorvaraSingleBeamModel model, ILorvaraLoadCombinationBase comb, LorvaraCellBeamLoadingSituation loadingSituation)
        {
            var loads = Instance.ConstructLoads("dummy", loadingSituation, model, comb, true).GetLoads();
            foreach (ILorvaraLoadBase l in loads)
            {
                if (l != null && l.LoadType == LorvaraLoadType.Direct && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalLoad))
                    return true;
            }
            return false;
        }

        protected override LorvaraLimitState LimitState
        {
            get
            {
                return LorvaraLimitState.ULS;
            }
        }

        protected override LorvaraDesignSituation DesignSituation
        {
            get
            {
                return LorvaraDesignSituation.Construction;
            }
        }

        /// <summary>
        /// Halves the base deck weight when the model uses the deck as propped; for example, a base
        /// value of 3.0 gives 1.5, otherwise 3.0.
        /// </summary>
        protected override double GetDeckWeightLoad()
        {
            double deckload = base.GetDeckWeightLoad();
            if (m_Model.UseDeckAsPropped())
                deckload /= 2.0;
            return deckload;
        }

        /// <summary>
        /// Applies the same halving to whatever the base method returns for includeInsituCon.
        /// </summary>
        protected override double GetPcuWeightLoad(bool includeInsituCon)
        {
            double deckload = base.GetPcuWeightLoad(includeInsituCon);
            if (m_Model.UseDeckAsPropped())
                deckload /= 2.0;
            return deckload;
        }

        /// <summary>
        /// Concrete weight is zero for a cell or plate beam after hardening when in-situ concrete
        /// is placed for composite hollowcore. Otherwise CalcConcreteWeight(true) is used, halved
        /// for a propped deck.
        /// </summary>
        protected override double GetConcreteWeight()
        {
            if (m_Model.IsCellOrPlate() && LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropAfterHardeningOfConcrete &&
                m_Model.CompositeHollowcorePlacementOfInsituConcrete)
                return 0.0;
            double load = this.CalcConcreteWeight(true);
            if (m_Model.UseDeckAsPropped())
                load /= 2.0;
            return load;
        }

        /// <summary>
        /// Cell or plate beams carry no construction load in the after-hardening situation; every
        /// other case uses the base value.
        /// </summary>
        protected override double GetConstructionLoad()
        {
            if (m_Model.IsCellOrPlate() && LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropAfterHardeningOfConcrete)
                return 0.0;
            return base.GetConstructionLoad();
        }

        protected override bool IncludeInsituCon()
        {
            return true;
        }

        /// <summary>
        /// Works on one side's values at a time: the ref loads arrive already computed and are
        /// zeroed in place for the arrangement. Neither arrangement method ever changes deck.
        /// </summary>
        protected override void ConsiderLoadArrangement(LorvaraBeamSides side, ref double deck, ref double pcUnit, ref double cons, ref double InsituCon)
        {
            // LimitState here always returns ULS, so this guard only stops a subclass that
            // overrides it.
            if (this.LimitState != LorvaraLimitState.ULS)
                return;

            LorvaraBeamSides shortOrParallelSide = LorvaraBeamSides.Both; //short side if FENVAVIA, parallel side if hollowcore
            // With both sides perpendicular or both not, the side with the smaller half spacing is
            // chosen, and side 1 counts double on an edge beam. Example: an edge beam with
            // FloorSide1Spacing 3.0 and FloorSide2Spacing 4.0 compares 3.0 against 2.0, giving
            // Side2; a non-edge beam compares 1.5 against 2.0, giving Side1; equal values also
            // give Side1.
            if ((m_Model.Side1Perpendicular && m_Model.Side2Perpendicular) || (!m_Model.Side1Perpendicular && !m_Model.Side2Perpendicular))
            {
                double side1sep = (m_Model.IsEdge() ? 2 : 1) * m_Model.FloorSide1Spacing / 2.0;
                double side2sep = m_Model.FloorSide2Spacing / 2.0;
                shortOrParallelSide = side1sep > side2sep ? LorvaraBeamSides.Side2 : LorvaraBeamSides.Side1;
            }
            // These two checks can override the choice, and the later one wins. Traced over all
            // four combinations of the perpendicular flags, the chosen side always ends as Side1
            // or Side2, never Both.
            if (m_Model.HasSide1SecBeams() || !m_Model.Side1Perpendicular)
            {
                if (m_Model.Side2Perpendicular)
                    shortOrParallelSide = LorvaraBeamSides.Side1;
            }
            if (m_Model.Side1Perpendicular)
            {
                if (m_Model.HasSide2SecBeams() || !m_Model.Side2Perpendicular)
                    shortOrParallelSide = LorvaraBeamSides.Side2;
            }
            LorvaraBeamSides otherSide = shortOrParallelSide == LorvaraBeamSides.Side1 ? LorvaraBeamSides.Side2 : LorvaraBeamSides.Side1;
            // An optimized beam and a cell or plate beam each go to their own arrangement method,
            // and each method returns without change for situations it does not handle.
            if (m_Model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.OptimizedBeam)
                this.ConsiderFENVAVIALoadArrangement(side, shortOrParallelSide, otherSide, ref deck, ref pcUnit, ref cons, ref InsituCon);
            if (m_Model.IsCellOrPlate())
                this.ConsiderPCCelbeamLoadArrangement(side, shortOrParallelSide, otherSide, ref deck, ref pcUnit, ref cons, ref InsituCon);
        }

        protected void ConsiderFENVAVIALoadArrangement(LorvaraBeamSides side, LorvaraBeamSides shortOrParallelSide, LorvaraBeamSides otherSide, ref double deck, ref double pcUnit, ref double cons, ref double InsituCon)
        {
            // Only the four transverse beam situations change anything here.
            if (LoadingSituation != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToHCBeam &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamParallelToSpan &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamParallelToHCBeam)
                return;

            // Normal to span zeroes construction and in-situ concrete on the chosen side; normal
            // to HC beam zeroes them on the other side.
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToSpan)
            {
                if (shortOrParallelSide == side)
                {
                    cons = 0.0;
                    InsituCon = 0.0;
                }
            }
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamNormalToHCBeam)
            {
                if (shortOrParallelSide != side)
                {
                    cons = 0.0;
                    InsituCon = 0.0;
                }
            }
            // Parallel to span: the chosen side loses PcuWeight, construction and in-situ
            // concrete, and the other side loses in-situ concrete only. Parallel to HC beam below
            // uses != to swap the roles of the two sides.
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamParallelToSpan)
            {
                if (shortOrParallelSide == side)
                {
                    pcUnit = 0.0;
                    cons = 0.0;
                    InsituCon = 0.0;
                }
                if (otherSide == side)
                {
                    InsituCon = 0.0;
                }
            }
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropTransBeamParallelToHCBeam)
            {
                if (shortOrParallelSide != side)
                {
                    pcUnit = 0.0;
                    cons = 0.0;
                    InsituCon = 0.0;
                }
                if (otherSide != side)
                {
                    InsituCon = 0.0;
                }
            }
        }

        protected void ConsiderPCCelbeamLoadArrangement(LorvaraBeamSides side, LorvaraBeamSides shortOrParallelSide, LorvaraBeamSides otherSide, ref double deck, ref double pcUnit, ref double cons, ref double InsituCon)
        {
            // Only the two first-stage lifting situations change anything. In both, construction
            // and in-situ concrete end up zero on both sides.
            if (LoadingSituation != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC1Way &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC2Way)
                return;

            // One-way zeroes PcuWeight on the chosen side only; two-way zeroes it on the other
            // side only.
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC1Way)
            {
                if (shortOrParallelSide == side)
                {
                    pcUnit = 0.0;
                    cons = 0.0;
                    InsituCon = 0.0;
                }
                if (otherSide == side)
                {
                    InsituCon = 0.0;
                    cons = 0.0;
                }
            }
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstULSwAdDLatCompositeUnpropFirstStagePcConLiftingHC2Way)
            {
                if (shortOrParallelSide != side)
                {
                    pcUnit = 0.0;
                    cons = 0.0;
                    InsituCon = 0.0;
                }
                if (otherSide != side)
                {
                    InsituCon = 0.0;
                    cons = 0.0;
                }
            }

        }

        /// <summary>
        /// Drops superimposed dead, live, snow, wind and AreaMinDeadLoad sources. Every other
        /// source, construction and concrete weights included, is kept with no check on propping or
        /// situation.
        /// </summary>
        protected override bool IsRelevantLoad(LorvaraLoadSource LoadSource)
        {
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.SuperImposedDead))
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Live))
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Snow))
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Wind))
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaMinDeadLoad))
                return false;
            return true;
        }
    }
}
