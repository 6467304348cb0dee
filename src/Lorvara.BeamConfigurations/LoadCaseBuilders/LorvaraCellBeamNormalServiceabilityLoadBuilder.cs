/*
 * Decides which loads take part in base-design-situation serviceability checks for each cell-beam
 * loading situation. It builds on the serviceability builder, which halves deck-related weights
 * for a propped deck. IsRelevantLoad runs a chain of exclusions in order, and a source that
 * survives all of them is left to the base builder's rules. The setter refuses two situations.
 * Load increase uses the full imposed occupancy load instead of the reduced one.
 */
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    public class LorvaraCellBeamNormalServiceabilityLoadBuilder : LorvaraCellBeamServiceabilityLoadBuilder
    {
        #region Public Properties

        public static LorvaraCellBeamNormalServiceabilityLoadBuilder Instance =
                    new LorvaraCellBeamNormalServiceabilityLoadBuilder();

        public override LorvaraCellBeamLoadingSituation LoadingSituation
        {
            get
            {
                return m_LoadingSituation;
            }
            set
            {
                // These two situations throw NotSupportedException; every other value is accepted.
                if (value == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamNoOccupancyLoad ||
                    value == LorvaraCellBeamLoadingSituation.ScaffoldingLoad)
                    throw new System.NotSupportedException();
                m_LoadingSituation = value;
            }
        }
        #endregion Public Properties

        #region Protected Properties

        protected override LorvaraDesignSituation DesignSituation => LorvaraDesignSituation.Base;

        #endregion Protected Properties

        #region Protected Methods

        protected override double GetConcreteWeight()
        {
            return CalcConcreteWeight(false);
        }

        /// <summary>
        /// For load increase, the model's full ImposedOccupancyLoad replaces the base builder's
        /// reduced value; other situations keep the base value.
        /// </summary>
        protected override double GetReducedImposedLoad()
        {
            if (m_LoadingSituation == LorvaraCellBeamLoadingSituation.LoadIncrease)
                return m_Model.ImposedOccupancyLoad;

            return base.GetReducedImposedLoad();
        }
        protected override bool IsRelevantLoad(LorvaraLoadSource LoadSource)
        {
            // The reduced shear overview skips every rule below, including the construction
            // exclusion, and uses only the minimum-shear-degree rule.
            if (this.m_LoadingSituation == LorvaraCellBeamLoadingSituation.ReducedOverview_VMinLoad)
                return LorvaraCellBeamLoadBuilderBase.ApplicableMinShearDegreeLoad(LoadSource, this.m_Model.UseBeamAsPropped());
            // The next blocks are whitelists: each source group is kept only in the situations
            // listed for it. Example: a Snow source in FullLoad is dropped, while in
            // DesignLoadOnBeamSnowLoad it goes on to later checks. The scaffolding situation
            // appears in every list, and AreaMinDeadLoad is kept only there.
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaMinDeadLoad) && LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadScaffoldingOnBeamNoOccupancyLoad)
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Snow) && LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamSnowLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadScaffoldingOnBeamNoOccupancyLoad)
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Wind) && LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamWindLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadScaffoldingOnBeamNoOccupancyLoad)
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.SuperImposedDead) && LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.FullLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.LoadIncrease &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadScaffoldingOnBeamNoOccupancyLoad)
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Live) && LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadUnloadedDeckLiveLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.LoadIncrease &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadScaffoldingOnBeamNoOccupancyLoad)
                return false;
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Dead) && LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.LoadIncrease &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DeadLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.PartialLoad &&
                LoadingSituation != LorvaraCellBeamLoadingSituation.DesignLoadScaffoldingOnBeamNoOccupancyLoad)
                return false;
            // Construction sources are dropped in every situation that reaches this point.
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Construction))
                return false;
            // For an unpropped beam under occupancy design load, the following sources are
            // excluded: beam and transverse beam self-weights, additional dead load, deck weight,
            // PCU weight and both concrete weight sources. The other sources allowed above remain.
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.TransverseBeamSelfWeight))
                return false;
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalDeadLoad))
                return false;
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight))
                return false;
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.DeckWeight))
                return false;
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.PcuWeight))
                return false;
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsDead))
                return false;
            if (!this.m_Model.UseBeamAsPropped() && LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad && LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsConstruction))
                return false;
            // Under occupancy design load, a source that is both Dead and EndForce is excluded
            // whether or not the beam is propped.
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Dead) && this.LoadingSituation == LorvaraCellBeamLoadingSituation.DesignLoadOnBeamOccupancyLoad &&
                LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.EndForce))
                return false;
            // With a propped deck, partial load excludes transverse beam self-weight, additional
            // dead load and beam self-weight.
            if (this.m_Model.UseDeckAsPropped() && this.LoadingSituation == LorvaraCellBeamLoadingSituation.PartialLoad &&
                LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.TransverseBeamSelfWeight))
                return false;
            if (this.m_Model.UseDeckAsPropped() && this.LoadingSituation == LorvaraCellBeamLoadingSituation.PartialLoad &&
                LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalDeadLoad))
                return false;
            if (this.m_Model.UseDeckAsPropped() && this.LoadingSituation == LorvaraCellBeamLoadingSituation.PartialLoad &&
                LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight))
                return false;
            // Any source not decided above follows the base builder's rules.
            return base.IsRelevantLoad(LoadSource);
        }
        #endregion Protected Methods
    }
}
