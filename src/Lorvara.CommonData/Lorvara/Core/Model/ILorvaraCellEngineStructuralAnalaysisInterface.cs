/*
 * Declares the analysis calls on a beam model. ReBuildAnaModel takes an array of input sections,
 * SetIx_eff stores a value by index, and Analyse returns an output for a load combination, loading
 * situation, design stage and limit state. That output can then be passed to CalcTorsion along
 * with the section data. A caller that omits save gets false.
 */
using Lorvara.CommonData;
using Lorvara.CommonData.Engine;
using Lorvara.CommonData.Enum;
using Lorvara.Core.Enums;
namespace Lorvara.Core.Model
{
    public interface ILorvaraCellEngineStructuralAnalaysisInterface
    {

        void SetIx_eff(int i, double Ix_eff);
        void ReBuildAnaModel(ILorvaraInputQuerySec[] InputSections);
        ILorvaraStructuralAnalysisOutput GetAnaOutput(string mainUdlLoadCaseName);
        ILorvaraStructuralAnalysisOutput Analyse(double[] xi_p, int loadcomb, LorvaraCellBeamLoadingSituation loadingSituation, LorvaraDesignSituation designSatge, LorvaraLimitState lmitState, bool includeSelfWeight, double[] Ix, bool save = false);
        bool GetFloorImposedLessEqual9_V10(int loadcomb);
        bool HasNormalStageFactoredDirectLoads_V10(int loadcomb);
        double GetFactoredPCUnitWeight(string loadcaseName, LorvaraCellBeamLoadingSituation loadingSituation);
        void CalcTorsion(ILorvaraStructuralAnalysisOutput output, ILorvaraEngSecData[] allSections, bool considerTorsion, bool topRestrained);
        double[] CalcMcr(ILorvaraEngSecData[] allSections, int loadCombinationIndex, LorvaraCellBeamLoadingSituation loadingSituation, LorvaraDesignSituation designStage, LorvaraLimitState limitState, bool topRestrained, bool b);
    }
}
