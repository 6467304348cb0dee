/*
 * Selects the loads for the construction-stage serviceability check of a cell beam, through one
 * shared builder. A caller sets LoadingSituation to one of two accepted situations first.
 * IsRelevantLoad then reads that situation, the model's propped flag and its in-situ concrete
 * placement flag to decide which load sources are kept. GetConcreteWeight supplies the concrete
 * weight unreduced.
 */
using System;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Base;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    public class LorvaraCellBeamConstructionServiceabilityLoadBuilder : LorvaraCellBeamServiceabilityLoadBuilder
    {
        /// <summary>
        /// One builder shared by all callers, so a LoadingSituation set on it stays in place for
        /// whoever uses Instance next.
        /// </summary>
        public static LorvaraCellBeamConstructionServiceabilityLoadBuilder Instance = new LorvaraCellBeamConstructionServiceabilityLoadBuilder();

        public override LorvaraCellBeamLoadingSituation LoadingSituation
        {
            get
            {
                return m_LoadingSituation;
            }
            set
            {
                // Only the after-hardening and first-stage lifting situations are accepted. Any
                // other value throws NotSupportedException and leaves the stored situation
                // unchanged.
                if (value != LorvaraCellBeamLoadingSituation.ConstSLSwAdDLatCompositeUnpropAfterHardeningOfConcrete &&
                    value != LorvaraCellBeamLoadingSituation.ConstSLSwAdDLatCompositeUnpropFirstStagePcConLifting)
                    throw new NotSupportedException();

                m_LoadingSituation = value;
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
        /// Returns CalcConcreteWeight(true) as it is. The construction ULS builder halves the same
        /// value when the deck is propped.
        /// </summary>
        protected override double GetConcreteWeight()
        {
            return this.CalcConcreteWeight(true);
        }

        /// <summary>
        /// Checks run in order and the first match returns false, so a source that reaches the end
        /// is relevant. Superimposed dead, live, snow and wind loads are dropped in every
        /// situation; a Wind source, for example, returns false whatever the propping.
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
            // When the model uses the beam as propped, the seven sources from
            // TransverseBeamSelfWeight to ConcreteWeightAsConstruction are dropped too, so a
            // propped beam keeps none of these weights.
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.TransverseBeamSelfWeight))
                return false;
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalDeadLoad))
                return false;
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight))
                return false;
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.DeckWeight))
                return false;
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.PcuWeight))
                return false;
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsDead))
                return false;
            if (m_Model.UseBeamAsPropped() && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsConstruction))
                return false;
            // Construction loads are dropped except ConcreteWeightAsConstruction, which on an
            // unpropped beam passes here unless a situation rule below removes it.
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Construction) &&
                !LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsConstruction))
                return false;
            // In first-stage lifting, beam, transverse beam, additional dead and PcuWeight sources
            // are dropped, while deck weight and both concrete weights stay.
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstSLSwAdDLatCompositeUnpropFirstStagePcConLifting)
            {
                if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.TransverseBeamSelfWeight))
                    return false;
                if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalDeadLoad))
                    return false;
                if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight))
                    return false;
                if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.PcuWeight))
                    return false;
            }
            // After hardening, both concrete weight sources are dropped, but only when the model
            // flags in-situ concrete placement for composite hollowcore.
            if (LoadingSituation == LorvaraCellBeamLoadingSituation.ConstSLSwAdDLatCompositeUnpropAfterHardeningOfConcrete &&
                m_Model.CompositeHollowcorePlacementOfInsituConcrete)
            {
                if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsDead) ||
                    LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsConstruction))
                    return false;
            }
            return true;
        }
    }
}
