/*
 * Scales every load of a load case in place by partial safety factors from a load combination.
 * Factor stores the beam model and passes each load to FactorLoad. FactorLoad picks a factor by
 * load source, lets the minimum-dead-load rule override it, and multiplies by the beam's
 * length-to-span ratio for self-weight and dead sources. ApplyFactor then scales the load values
 * by that product and records it in PFactor. The stored model is the only state shared between
 * calls.
 */
using System;

using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    internal class LorvaraCellBeamLoadFactoringProvider
    {
        /// <summary>
        /// One shared object, so m_Model holds whichever model the latest Factor call on it
        /// supplied.
        /// </summary>
        public static LorvaraCellBeamLoadFactoringProvider Instance = new LorvaraCellBeamLoadFactoringProvider();

        #region Protected Fields

        /// <summary>
        /// Only Factor assigns this here, and CalckfactValue reads it, so FactorLoad called on its
        /// own relies on an earlier Factor call for any source that needs the length-to-span ratio.
        /// </summary>
        protected LorvaraSingleBeamModel m_Model;

        #endregion Protected Fields

        #region Public Methods

        /// <summary>
        /// Loads are changed in place, so factoring the same load case twice multiplies its values
        /// twice.
        /// </summary>
        public void Factor(LorvaraSingleBeamModel model, LorvaraLoadCaseBase loadcase, LorvaraLoadCombination loadCombination)
        {
            m_Model = model;
            foreach (var load in loadcase.GetLoads())
                FactorLoad(load, loadCombination);
        }

        public void FactorLoad(ILorvaraLoadBase load, LorvaraLoadCombination loadCombination)
        {
            // Order matters: UseMinDeadLoad receives the factor chosen here and passes it through
            // unless the source is one it overrides with 0.0 or 1.0.
            var factor = GetFactor(load, loadCombination);
            factor = UseMinDeadLoad(load, factor, loadCombination);
            // Example: a factor of 1.2 that is not overridden, on a source with kfact, for a beam
            // of length 12 and span 10, gives kfact 12 / 10 = 1.2, so the values are scaled by
            // 1.44. Sources that Getkfact does not list get kfact 1.
            var kfact = Getkfact(load);
            //kfact = totallængeafbjælken/spændviddenafbjælken
            ApplyFactor(load, factor * kfact);
        }

        #endregion Public Methods

        #region Protected Methods

        /// <summary>
        /// Both ends of a distributed load get the same factor. Any other load type throws
        /// NotSupportedException before PFactor is written, which leaves the load untouched.
        /// </summary>
        protected static void ApplyFactor(ILorvaraLoadBase load, double factor)
        {
            if (load is LorvaraPointLoad)
                ((LorvaraPointLoad)load).Value *= factor;
            else if (load is LorvaraDistributedLoad)
            {
                ((LorvaraDistributedLoad)load).Value1 *= factor;
                ((LorvaraDistributedLoad)load).Value2 *= factor;
            }
            else
                throw new NotSupportedException();
            // Store factor for later cost-optimized building of load combination
            load.PFactor = factor;
        }

        /// <summary>
        /// Returns the length-to-span ratio for beam self-weight, area dead, area superimposed
        /// dead, and additional superimposed dead outside the transient design situation. The
        /// additional-dead check uses IsSubTypeOf rather than IsEqualOrSubTypeOf. All other sources
        /// get 1, which leaves the factor unchanged.
        /// </summary>
        private double Getkfact(ILorvaraLoadBase load)
        {
            var l = load;
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight))
                return CalckfactValue();

            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaDead))
                return CalckfactValue();

            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaSuperImposedDead))
                return CalckfactValue();

            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalSuperImposedDeadLoad) && l.DesignSituation != LorvaraDesignSituation.Transient)
                return CalckfactValue();

            if (load.LoadSource.IsSubTypeOf(LorvaraLoadSource.AdditionalDeadLoad))
                return CalckfactValue();

            return 1;
        }

        /// <summary>
        /// Example: a profile with length 12 and span 10 gives 1.2.
        /// </summary>
        private double CalckfactValue()
        {
            var beam = m_Model.CellBeam;
            return beam.GeometryProfile.Length / beam.GeometryProfile.Span;
        }
        /// <summary>
        /// Correction of dead load in Global-load case where factorized dead load doesn't form the bending moment max
        /// </summary>
        private double UseMinDeadLoad(ILorvaraLoadBase load, double factor, LorvaraLoadCombination comb)
        {
            // The first matching rule wins. With UseMinDeadLoad off, only AreaMinDeadLoad is
            // zeroed. With it on, superimposed area dead, deck, PCU, concrete-as-dead and
            // transverse beam self-weight are zeroed, and beam self-weight is forced to 1.0, which
            // FactorLoad still multiplies by kfact. Every other source keeps the factor it came in
            // with.
            var l = load;
            if (!comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaMinDeadLoad))
                return 0.0;

            if (comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AreaSuperImposedDead))
                return 0.0;

            if (comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.DeckWeight))
                return 0.0;

            if (comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.PcuWeight))
                return 0.0;

            if (comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ConcreteWeightAsDead))
                return 0.0;

            if (comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.BeamSelfWeight))
                return 1.0;
            if (comb.UseMinDeadLoad && l.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.TransverseBeamSelfWeight))
                return 0.0;

            return factor;
        }

        private double GetFactor(ILorvaraLoadBase load, ILorvaraLoadCombinationBase comb)
        {
            // A combination of any other type throws InvalidCastException here. A null passes the
            // cast and is rejected on the next line.
            var combination = (LorvaraLoadCombination)comb;
            if (combination == null) throw new System.Data.NoNullAllowedException();

            // The first matching group wins, so the order of these checks decides the factor for a
            // source that belongs to several groups. A source in none of them gets 0.0, which
            // zeroes the load in ApplyFactor.
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.SuperImposedDead))
                return GetSuperDeadFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Construction))
                return GetConstructionFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Dead))
                return GetDeadFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.NormalSnow))
                return GetNormalSnowFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ExceptionalSnow))
                return GetExceptionalSnowFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.WindUp))
                return GetWindUpFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.WindDown))
                return GetWindDownFactor(load, combination);
            if (load.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Live))
                return GetLiveFactor(load, combination);

            return 0.0;
        }

        protected static double GetSuperDeadFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            var l = load;
            // Base-situation serviceability under load increase uses the unfactored 1.0. Every
            // other case takes the combination's partial factor, and GetDeadFactor follows the
            // same rule.
            if (l.DesignSituation == LorvaraDesignSituation.Base && l.LimitState == LorvaraLimitState.Serviceability && l.LoadingSituation == LorvaraCellBeamLoadingSituation.LoadIncrease)
                return 1.0;

            return comb.SafetyPartialSuperDeadFactor;
        }
        protected static double GetConstructionFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            // The construction factor comes from the combination's per-source lookup rather than
            // from a dedicated partial-factor property.
            return comb.GetLoadSourceFactor(LorvaraLoadSource.Construction);
        }

        protected double GetDeadFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            var l = load;
            if (l.DesignSituation == LorvaraDesignSituation.Base && l.LimitState == LorvaraLimitState.Serviceability && l.LoadingSituation == LorvaraCellBeamLoadingSituation.LoadIncrease)
                return 1.0;

            return comb.SafetyPartialDeadFactor;
        }

        protected double GetLiveFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            var l = load;
            if (l.DesignSituation == LorvaraDesignSituation.Base && l.LimitState == LorvaraLimitState.Serviceability && l.LoadingSituation == LorvaraCellBeamLoadingSituation.LoadIncrease)
                return 0.1; // Not equal to 0.0 because T predges comes in which is present to decrease the end force zero load
            return comb.SafetyPartialLiveFactor;
        }
        protected double GetNormalSnowFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            return comb.SafetyPartialNormalSnowFactor;
        }
        protected double GetExceptionalSnowFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            return comb.SafetyPartialExceptionalSnowFactor;
        }
        protected double GetWindUpFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            return comb.SafetyPartialWindUpFactor;
        }
        protected double GetWindDownFactor(ILorvaraLoadBase load, LorvaraLoadCombination comb)
        {
            return comb.SafetyPartialWindDownFactor;
        }
        #endregion Protected Methods
    }
}
