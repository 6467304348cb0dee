/*
 * Report detail levels 0 to 3, with InputOnly, Moderate and Detailed aliasing the first three.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamReportingOptions
    {
        InputDataOnly = 0, SummaryOutput = 1, FullOutput = 2, BeamSummary = 3
        , InputOnly = InputDataOnly, Moderate = SummaryOutput, Detailed = FullOutput
    }
}
