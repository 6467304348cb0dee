/*
 * Builds the load combinations for one single-beam model from its template, fire-design flag,
 * construction type and building type. The template picks one of three fixed groups of
 * combinations, each set up with partial factors for dead, super-dead, live, snow and wind loads.
 * After that group, one extra ultimate exceptional-snow combination may be added. Only the fire
 * combination's live factor depends on the building type, through GetFireLiveLoadFactor. The array
 * keeps the order in which combinations were added: ultimate ones first, then serviceability ones
 * within each group, then the snow case.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using System.Collections.Generic;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// The cellbeam load combination factory for various boundary condition.
    /// </summary>
    public class LorvaraCellBeamBSLoadCombFactory
    {
        /// <summary>
        /// Get the instance.
        /// </summary>
        public static LorvaraCellBeamBSLoadCombFactory Instance = new LorvaraCellBeamBSLoadCombFactory();

        /// <summary>
        /// Constructor laod combinations.
        /// </summary>
        /// <param name="model">The single beam model.</param>
        /// <returns>A list of load combinations.</returns>
        public LorvaraLoadCombination[] ConstructLoadCombs(LorvaraSingleBeamModel model)
        {
            // Accumulates the combinations in order. Callers get them back in exactly this
            // sequence, so moving a block changes the index of every later combination.
            List<LorvaraLoadCombination> combs = new List<LorvaraLoadCombination>();
            // Reused by every block. Each block assigns a fresh LorvaraLoadCombination before
            // setting its factors and adding it.
            LorvaraLoadCombination comb;
            // Cantilever standard and floor composite templates get two combinations, or three
            // when fire design is on: ultimate, then fire, then serviceability.
            if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard || model.Template == LorvaraCellBeamSingleBeamModelTemplate.FloorComposite)
            {
                // Ultimate strength case: dead and super-dead loads at 1.4 and live load at 1.6.
                // Snow and wind are not included (factor 0).
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1.4;
                comb.SafetyPartialLiveFactor = 1.6;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialSuperDeadFactor = 1.4;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // The fire combination is added only when FireDesign compares equal to true. It
                // goes between the ultimate and serviceability entries.
                if (model.FireDesign == true)
                {
                    if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard || model.Template == LorvaraCellBeamSingleBeamModelTemplate.FloorComposite)
                    {
                        // Accidental (fire) situation: permanent loads are unfactored (1). The
                        // live factor comes from the building type, so a residential model gets
                        // 0.5 and a warehouse gets 1.
                        comb = new LorvaraLoadCombination();
                        comb.DesignSituation = LorvaraDesignSituation.AccidentalLoading;
                        comb.LimitState = LorvaraLimitState.Ultimate;
                        comb.SafetyPartialDeadFactor = 1;
                        comb.SafetyPartialLiveFactor = GetFireLiveLoadFactor(model.BuildingType);
                        comb.SafetyPartialNormalSnowFactor = 0;
                        comb.SafetyPartialExceptionalSnowFactor = 0;
                        comb.SafetyPartialSuperDeadFactor = 1;
                        comb.SafetyPartialWindDownFactor = 0;
                        comb.SafetyPartialWindUpFactor = 0;
                        comb.UseMinDeadLoad = false;
                        combs.Add(comb);
                    }
                }

                // New base on the SLS/EC design requirement.
                comb = new LorvaraLoadCombination();
                // Serviceability case with dead, super-dead and live loads all at 1, and no snow
                // or wind.
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 1;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialSuperDeadFactor = 1;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);
            }
            else if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam)
            {
                // Roof templates get six combinations: three ultimate (gravity, gravity with
                // downward wind, wind uplift), then three serviceability cases mirroring them.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1.4;
                comb.SafetyPartialLiveFactor = 1.6;
                comb.SafetyPartialSuperDeadFactor = 1.4;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Combined gravity and downward wind case: dead, super-dead, live and downward
                // wind all at 1.2.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1.2;
                comb.SafetyPartialLiveFactor = 1.2;
                comb.SafetyPartialSuperDeadFactor = 1.2;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 1.2;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Wind uplift case: only dead load (1) resists uplift (1.4), with live and
                // super-dead set to 0. UseMinDeadLoad is true so the minimum dead load is used,
                // since more dead load would reduce the uplift effect.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 0;
                comb.SafetyPartialSuperDeadFactor = 0;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 1.4;
                comb.UseMinDeadLoad = true;
                combs.Add(comb);

                // New base on the SLS/EC design requirement.
                comb = new LorvaraLoadCombination();
                // First serviceability entry for roofs: permanent and live loads at 1, no wind.
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 1;
                comb.SafetyPartialSuperDeadFactor = 1;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Serviceability with live load and downward wind each reduced to 0.8, while
                // permanent loads stay at 1.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 0.8;
                comb.SafetyPartialSuperDeadFactor = 1;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0.8;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Serviceability uplift: dead load at 1 with minimum dead load, and wind uplift at
                // 1. Super-dead and live are left out.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 0;
                comb.SafetyPartialSuperDeadFactor = 0;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 1;
                comb.UseMinDeadLoad = true;
                combs.Add(comb);
            }
            else if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite)
            {
                // Tapered cantilever and non-composite floor templates get the same three ultimate
                // combinations as roofs. Their serviceability set differs only in the last entry.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1.4;
                comb.SafetyPartialLiveFactor = 1.6;
                comb.SafetyPartialSuperDeadFactor = 1.4;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1.2;
                comb.SafetyPartialLiveFactor = 1.2;
                comb.SafetyPartialSuperDeadFactor = 1.2;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 1.2;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Same uplift case as the roof group: dead 1 using minimum dead load, wind uplift
                // 1.4.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 0;
                comb.SafetyPartialSuperDeadFactor = 0;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 1.4;
                comb.UseMinDeadLoad = true;
                combs.Add(comb);

                // New base on the SLS/EC design requirement.
                comb = new LorvaraLoadCombination();
                // Serviceability with permanent and live loads at 1, no wind.
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 1;
                comb.SafetyPartialSuperDeadFactor = 1;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Serviceability with live load and downward wind both at 0.8.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 0.8;
                comb.SafetyPartialSuperDeadFactor = 1;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 0.8;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);

                // Full live load plus full downward wind at 1 each. The roof group uses a wind
                // uplift case in this position instead.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Serviceability;
                comb.SafetyPartialDeadFactor = 1;
                comb.SafetyPartialLiveFactor = 1;
                comb.SafetyPartialSuperDeadFactor = 1;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 0;
                comb.SafetyPartialWindDownFactor = 1;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);
            }

            // Checked after the template block, so it also applies to templates outside all three
            // groups. Both non-composite construction and HasExceptionalSnowLoads are required.
            // For example, a non-composite roof model with exceptional snow loads gets 6 + 1 = 7
            // combinations.
            if (model.ConstructionType == LorvaraCellBeamConstructionType.NonComposite
                && model.HasExceptionalSnowLoads())
            {
                // Ultimate exceptional snow case: dead and super-dead loads at 1.4, exceptional
                // snow at 1.05, and live, normal snow and wind at 0.
                comb = new LorvaraLoadCombination();
                comb.DesignSituation = LorvaraDesignSituation.Persistent;
                comb.LimitState = LorvaraLimitState.Ultimate;
                comb.SafetyPartialDeadFactor = 1.4;
                comb.SafetyPartialLiveFactor = 0;
                comb.SafetyPartialSuperDeadFactor = 1.4;
                comb.SafetyPartialNormalSnowFactor = 0;
                comb.SafetyPartialExceptionalSnowFactor = 1.05;
                comb.SafetyPartialWindDownFactor = 0;
                comb.SafetyPartialWindUpFactor = 0;
                comb.UseMinDeadLoad = false;
                combs.Add(comb);
            }

            // A template outside all three groups, on a model without the snow case, gives an
            // empty array rather than null.
            return combs.ToArray();
        }

        /// <summary>
        /// Gets the live load factor used in the fire design situation.
        /// </summary>
        /// <param name="buildingType">The building type.</param>
        /// <returns>The load factor.</returns>
        public static double GetFireLiveLoadFactor(LorvaraBuildingType buildingType)
        {
            // Residential gives 0.5 and Warehouse gives 1. Any other building type falls through
            // to 0.8.
            if (buildingType == LorvaraBuildingType.Residential)
                return 0.5;
            else if (buildingType == LorvaraBuildingType.Warehouse)
                return 1;
            else
                return 0.8;
        }
    }
}
