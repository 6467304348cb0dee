namespace Lorvara.Core.Exceptions
{
  /// <summary>
  ///   LorvaraCellBeamUserAnalysisTermination exception class is thrown when user terminates the current analysis.
  /// </summary>
  public class LorvaraCellBeamUserAnalysisTermination : LorvaraCellBeamAppException
  {
    /// <summary>
    /// Constructs a LorvaraCellBeamUserAnalysisTermination
    /// </summary>
    public LorvaraCellBeamUserAnalysisTermination() : base("Analysis is terminated by the user")
    {
    }
  }
}
