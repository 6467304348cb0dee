namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Describes the CellBeam/FENVAVIA Model Analysis &amp; Design Status
    /// </summary>
    public enum LorvaraCellBeamModelAnalysisStatus
    {
        /// <summary>
        /// A model stays NotAnalysed until a result is known, so Passed and Failed can only be set
        /// by an analysis.
        /// </summary>
        Passed,
        Failed,
        NotAnalysed
        , NoAnalysis = NotAnalysed, Analysed = Passed, ANALYSIS_SUCCEED = Passed, WarningsExist = 3
        , ANALYSIS_FAILED = Failed
    }
}
