/*
 * Builds a new load case and writes a number, name, design situation, limit state, the partial
 * safety factors for each load kind and the minimum dead load flag into its combination.
 */
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;

namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamLoadCaseFactory
    {
        /// <summary>
        /// No and name are stored unchanged, so numbering is up to the caller;
        /// LorvaraCellBeamLoadCasesDataFactory, for instance, passes 1-based positions. Each value
        /// is written through GetComb() on the new case, and none of the factors is checked or
        /// scaled.
        /// </summary>
        public static LorvaraLoadCaseBase CreateNewLoadCase(
            int No,
            string name,
            Core.Enums.LorvaraDesignSituation designSituation,
            Core.Enums.LorvaraLimitState limitState,
            double safetyPartialDeadFactor,
            double safetyPartialLiveFactor,
            double safetyPartialNormalSnowFactor,
            double safetyPartialExceptionalSnowFactor,
            double safetyPartialSuperDead,
            double safetyPartialWindDownFactor,
            double safetyPartialWindUpFactor,
            bool useMinDeadLoad
            )
        {
            LorvaraLoadCaseBase loadCase = new LorvaraLoadCaseBase();
            loadCase.GetComb().No = No;
            loadCase.GetComb().Name = name;
            loadCase.GetComb().DesignSituation = designSituation;
            loadCase.GetComb().LimitState = limitState;
            loadCase.GetComb().SafetyPartialDeadFactor = safetyPartialDeadFactor;
            loadCase.GetComb().SafetyPartialLiveFactor = safetyPartialLiveFactor;
            loadCase.GetComb().SafetyPartialNormalSnowFactor = safetyPartialNormalSnowFactor;
            loadCase.GetComb().SafetyPartialExceptionalSnowFactor = safetyPartialExceptionalSnowFactor;
            loadCase.GetComb().SafetyPartialSuperDeadFactor = safetyPartialSuperDead;
            loadCase.GetComb().SafetyPartialWindDownFactor = safetyPartialWindDownFactor;
            loadCase.GetComb().SafetyPartialWindUpFactor = safetyPartialWindUpFactor;
            loadCase.GetComb().UseMinDeadLoad = useMinDeadLoad;
            return loadCase;
        }
    }
}
