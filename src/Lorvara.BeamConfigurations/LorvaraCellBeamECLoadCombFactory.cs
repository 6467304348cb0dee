using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using System.Collections.Generic;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// The cellbeam load combination factory for Eurocode models (EN 1990 and its UK, Irish and
    /// Dutch national annexes), the Eurocode sibling of LorvaraCellBeamBSLoadCombFactory.
    /// </summary>
    public class LorvaraCellBeamECLoadCombFactory
    {
        /// <summary>
        /// Get the instance.
        /// </summary>
        public static LorvaraCellBeamECLoadCombFactory Instance = new LorvaraCellBeamECLoadCombFactory();

        /// <summary>Partial factor on variable actions, EN 1990 Table A1.2(B).</summary>
        public const double GammaQ = 1.5;

        /// <summary>
        /// Constructor load combinations, for the same templates as the BS factory.
        /// </summary>
        /// <param name="model">The single beam model.</param>
        /// <returns>A list of load combinations.</returns>
        public LorvaraLoadCombination[] ConstructLoadCombs(LorvaraSingleBeamModel model)
        {
            List<LorvaraLoadCombination> combs = new List<LorvaraLoadCombination>();
            LorvaraECAnnexType annex = model.ECAnnexType;
            double psi0 = GetImposedPsi(annex, model, 0);
            double gG = GetGammaGSup(annex);
            double gGb = GetGammaGSupB(annex);
            bool split = UsesEq610aAnd610b(annex);
            if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard || model.Template == LorvaraCellBeamSingleBeamModelTemplate.FloorComposite)
            {
                // Gravity loads only: 6.10, or the pair 6.10a/6.10b, then the characteristic SLS case.
                if (split)
                {
                    Add(combs, "EN1990 6.10a", LorvaraLimitState.Ultimate, gG, GammaQ * psi0, 0, 0, 0, false);
                    Add(combs, "EN1990 6.10b", LorvaraLimitState.Ultimate, gGb, GammaQ, 0, 0, 0, false);
                }
                else
                    Add(combs, "EN1990 6.10", LorvaraLimitState.Ultimate, gG, GammaQ, 0, 0, 0, false);
                AddFire(combs, model);
                Add(combs, "EN1990 6.14b", LorvaraLimitState.Serviceability, 1, 1, 0, 0, 0, false);
            }
            else if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofStandardRafter
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofDoubleTaper
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofMonoPitch
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.RoofCurvedBeam
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered
                    || model.Template == LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite)
            {
                // Imposed load leading, then wind down leading, each with the other variable
                // actions at psi0; snow accompanies both. Uplift takes the favourable dead load.
                double psiW = GetWindPsi(annex, 0);
                double psiS = GetSnowPsi(annex, model.Altitude, 0);
                if (split)
                {
                    Add(combs, "EN1990 6.10a", LorvaraLimitState.Ultimate, gG, GammaQ * psi0, GammaQ * psiS, GammaQ * psiW, 0, false);
                    Add(combs, "EN1990 6.10b imposed leading", LorvaraLimitState.Ultimate, gGb, GammaQ, GammaQ * psiS, GammaQ * psiW, 0, false);
                    Add(combs, "EN1990 6.10b wind leading", LorvaraLimitState.Ultimate, gGb, GammaQ * psi0, GammaQ * psiS, GammaQ, 0, false);
                }
                else
                {
                    Add(combs, "EN1990 6.10 imposed leading", LorvaraLimitState.Ultimate, gG, GammaQ, GammaQ * psiS, GammaQ * psiW, 0, false);
                    Add(combs, "EN1990 6.10 wind leading", LorvaraLimitState.Ultimate, gG, GammaQ * psi0, GammaQ * psiS, GammaQ, 0, false);
                }
                // The minimum dead load is the favourable permanent action; a min-dead-load
                // combination always takes 1.0 on it (the combination sets that itself).
                Add(combs, "EN1990 6.10 uplift", LorvaraLimitState.Ultimate, 1, 0, 0, 0, GammaQ, true);
                AddFire(combs, model);
                Add(combs, "EN1990 6.14b imposed leading", LorvaraLimitState.Serviceability, 1, 1, psiS, psiW, 0, false);
                Add(combs, "EN1990 6.14b wind leading", LorvaraLimitState.Serviceability, 1, psi0, psiS, 1, 0, false);
                Add(combs, "EN1990 6.14b uplift", LorvaraLimitState.Serviceability, 1, 0, 0, 0, 1, true);
            }

            // Exceptional snow is an accidental action (EN 1990 6.11b, EN 1991-1-3 Annex A): all
            // factors 1.0 and the imposed load at psi2. It stays in the persistent situation, as in
            // the BS factory, so it is not taken for a fire combination.
            if (model.ConstructionType == LorvaraCellBeamConstructionType.NonComposite
                && model.HasExceptionalSnowLoads())
            {
                var comb = Add(combs, "EN1990 6.11b exceptional snow", LorvaraLimitState.Ultimate, 1, GetImposedPsi(annex, model, 2), 0, 0, 0, false);
                comb.SafetyPartialExceptionalSnowFactor = 1;
            }

            return combs.ToArray();
        }

        /// <summary>
        /// The fire combination (EN 1990 6.11b with EN 1991-1-2 4.3.1): dead loads unfactored and
        /// the leading imposed load at psi1,1, as the UK and Dutch annexes select.
        /// </summary>
        private void AddFire(List<LorvaraLoadCombination> combs, LorvaraSingleBeamModel model)
        {
            if (model.FireDesign)
            {
                var comb = Add(combs, "EN1990 6.11b fire", LorvaraLimitState.Ultimate, 1, GetImposedPsi(model.ECAnnexType, model, 1), 0, 0, 0, false);
                comb.DesignSituation = LorvaraDesignSituation.Fire;
            }
        }

        private static LorvaraLoadCombination Add(List<LorvaraLoadCombination> combs, string name, LorvaraLimitState limitState,
            double dead, double live, double snow, double windDown, double windUp, bool useMinDeadLoad)
        {
            LorvaraLoadCombination comb = new LorvaraLoadCombination();
            comb.Name = name;
            comb.DesignSituation = LorvaraDesignSituation.Normal;
            comb.LimitState = limitState;
            // Superimposed dead loads are permanent actions and take the dead-load factor.
            comb.SafetyPartialDeadFactor = dead;
            comb.SafetyPartialSuperDeadFactor = useMinDeadLoad ? 0 : dead;
            comb.SafetyPartialLiveFactor = live;
            comb.SafetyPartialNormalSnowFactor = snow;
            comb.SafetyPartialExceptionalSnowFactor = 0;
            comb.SafetyPartialWindDownFactor = windDown;
            comb.SafetyPartialWindUpFactor = windUp;
            comb.UseMinDeadLoad = useMinDeadLoad;
            combs.Add(comb);
            return comb;
        }

        /// <summary>
        /// The UK and Dutch annexes take the less favourable of 6.10a and 6.10b; the Irish one
        /// takes 6.10.
        /// </summary>
        public static bool UsesEq610aAnd610b(LorvaraECAnnexType annex)
        {
            return annex != LorvaraECAnnexType.Ireland;
        }

        /// <summary>gamma G,sup for 6.10 and 6.10a.</summary>
        public static double GetGammaGSup(LorvaraECAnnexType annex)
        {
            return 1.35;
        }

        /// <summary>xi gamma G,sup for 6.10b: UK NA xi = 0.925 (1.25), NL NA 1.2.</summary>
        public static double GetGammaGSupB(LorvaraECAnnexType annex)
        {
            return annex == LorvaraECAnnexType.Netherlands ? 1.2 : 1.25;
        }

        /// <summary>
        /// psi0, psi1 or psi2 (index 0, 1, 2) of the imposed load for the model's category of
        /// loaded area, EN 1990 Table A1.1 and its UK and NL annex tables.
        /// </summary>
        public static double GetImposedPsi(LorvaraECAnnexType annex, LorvaraSingleBeamModel model, int index)
        {
            char category = GetCategoryLetter(model);
            double[] psi;
            switch (category)
            {
                case 'C':
                    psi = annex == LorvaraECAnnexType.Netherlands ? new[] { 0.625, 0.7, 0.6 } : new[] { 0.7, 0.7, 0.6 };
                    break;
                case 'D':
                    psi = annex == LorvaraECAnnexType.Netherlands ? new[] { 0.4, 0.7, 0.6 } : new[] { 0.7, 0.7, 0.6 };
                    break;
                case 'E':
                    psi = new[] { 1.0, 0.9, 0.8 };
                    break;
                case 'F':
                    psi = new[] { 0.7, 0.7, 0.6 };
                    break;
                case 'G':
                    psi = new[] { 0.7, 0.5, 0.3 };
                    break;
                case 'H':
                    psi = annex == LorvaraECAnnexType.UK ? new[] { 0.7, 0, 0.0 } : new[] { 0.0, 0, 0 };
                    break;
                case 'B':
                    psi = annex == LorvaraECAnnexType.Netherlands ? new[] { 0.5, 0.5, 0.3 } : new[] { 0.7, 0.5, 0.3 };
                    break;
                default:
                    psi = annex == LorvaraECAnnexType.Netherlands ? new[] { 0.4, 0.5, 0.3 } : new[] { 0.7, 0.5, 0.3 };
                    break;
            }
            return psi[index];
        }

        /// <summary>Wind psi: psi0 0.5 (UK NA), 0 (NL NA), 0.6 (recommended); psi1 0.2; psi2 0.</summary>
        public static double GetWindPsi(LorvaraECAnnexType annex, int index)
        {
            if (index > 0)
                return index == 1 ? 0.2 : 0;
            return annex == LorvaraECAnnexType.UK ? 0.5 : annex == LorvaraECAnnexType.Netherlands ? 0 : 0.6;
        }

        /// <summary>
        /// Snow psi: sites up to 1000 m 0.5/0.2/0, above 0.7/0.5/0.2; the NL NA takes psi0 = 0.
        /// </summary>
        public static double GetSnowPsi(LorvaraECAnnexType annex, double altitude, int index)
        {
            double[] psi = altitude > 1000 ? new[] { 0.7, 0.5, 0.2 } : new[] { 0.5, 0.2, 0 };
            if (annex == LorvaraECAnnexType.Netherlands && index == 0)
                return 0;
            return psi[index];
        }

        /// <summary>
        /// The EN 1991-1-1 category letter (A to H) of the model's category of loaded area.
        /// </summary>
        private static char GetCategoryLetter(LorvaraSingleBeamModel model)
        {
            string name = model.Cat.ToString();
            if (name.StartsWith("Cat_"))
                name = name.Substring(4);
            return char.ToUpperInvariant(name[0]);
        }
    }
}
