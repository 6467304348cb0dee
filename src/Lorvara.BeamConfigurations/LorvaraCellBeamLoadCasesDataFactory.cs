/*
 * Turns the load combinations of a model's design code into numbered load cases. The EC and BS
 * combination factory instances each construct the combinations from the model, and any other
 * design code throws NotSupportedException. CreateNew wraps every combination in order through
 * LorvaraCellBeamLoadCaseFactory, and Reset uses it to replace the model's load cases.
 * ResetFireComb builds the same combinations but appends only those whose design situation is ACD.
 */
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamLoadCasesDataFactory
    {
        /// <summary>
        /// Cases are numbered by position: the third combination becomes case No 3. The result has
        /// one case per combination, in the factory's order.
        /// </summary>
        public static LorvaraLoadCaseBase[] CreateNew(LorvaraSingleBeamModel model)
        {
            LorvaraLoadCombination[] combs;

            if (model.DesignCode == LorvaraDesignCodeType.EC)
            {
                combs = LorvaraCellBeamECLoadCombFactory.Instance.ConstructLoadCombs(model);
            }
            else if (model.DesignCode == LorvaraDesignCodeType.BS)
            {
                combs = LorvaraCellBeamBSLoadCombFactory.Instance.ConstructLoadCombs(model);
            }
            else
            {
                throw new NotSupportedException();
            }

            List<LorvaraLoadCaseBase> cases = new List<LorvaraLoadCaseBase>();
            for (int i = 0; i < combs.Length; ++i)
            {
                var comb = combs[i];
                LorvaraLoadCaseBase loadCase = LorvaraCellBeamLoadCaseFactory.CreateNewLoadCase(
                    i + 1,
                    comb.Name,
                    comb.DesignSituation,
                    comb.LimitState,
                    comb.SafetyPartialDeadFactor,
                    comb.SafetyPartialLiveFactor,
                    comb.SafetyPartialNormalSnowFactor,
                    comb.SafetyPartialExceptionalSnowFactor,
                    comb.SafetyPartialSuperDeadFactor,
                    comb.SafetyPartialWindDownFactor,
                    comb.SafetyPartialWindUpFactor,
                    comb.UseMinDeadLoad);
                cases.Add(loadCase);
            }
            return cases.ToArray();
        }

        /// <summary>
        /// Every existing case is removed before the rebuilt list is added, so cases that were
        /// added separately, such as the ACD ones from ResetFireComb, are not kept.
        /// </summary>
        public static void Reset(LorvaraSingleBeamModel model)
        {
                model.LoadCases.Clear();
                model.LoadCases.AddRange(CreateNew(model));
        }

        /// <summary>
        /// Keeps the existing load cases and adds a case for each ACD combination after them.
        /// Combinations with any other design situation are skipped.
        /// </summary>
        public static void ResetFireComb(LorvaraSingleBeamModel model)
        {
            LorvaraLoadCombination[] combs;

            if (model.DesignCode == LorvaraDesignCodeType.EC)
            {
                combs = LorvaraCellBeamECLoadCombFactory.Instance.ConstructLoadCombs(model);
            }
            else if (model.DesignCode == LorvaraDesignCodeType.BS)
            {
                combs = LorvaraCellBeamBSLoadCombFactory.Instance.ConstructLoadCombs(model);
            }
            else
            {
                throw new NotSupportedException();
            }


            foreach(var comb in combs)
            {
                if(comb.DesignSituation == LorvaraDesignSituation.ACD)
                {
                    // The number is read from LoadCases.Count when each case is created. With five
                    // existing cases, for example, the first added case is numbered 6.
                    var newLoadCase = LorvaraCellBeamLoadCaseFactory.CreateNewLoadCase(
                   model.LoadCases.Count + 1,
                   comb.Name,
                   comb.DesignSituation,
                   comb.LimitState,
                   comb.SafetyPartialDeadFactor,
                   comb.SafetyPartialLiveFactor,
                   comb.SafetyPartialNormalSnowFactor,
                   comb.SafetyPartialExceptionalSnowFactor,
                   comb.SafetyPartialSuperDeadFactor,
                   comb.SafetyPartialWindDownFactor,
                   comb.SafetyPartialWindUpFactor,
                   comb.UseMinDeadLoad);
                    model.AddLoadCase(newLoadCase);
                }
            }
        }
    }
}
