using System;

namespace Lorvara.Core
{
  /// <summary>
  /// Change event that also says whether the change should discard existing analysis results.
  /// </summary>
  public class LorvaraCellBeamChangeEventArgs : LorvaraChangeEventArgs
  {
    public object Tag;
    /// <summary>
    /// The caller decides whether the analysis results are cleared; left out, they are cleared.
    /// </summary>
    public LorvaraCellBeamChangeEventArgs(Type classType, String name, Object oldValue, Object newValue, bool clearAnalysisResult = true)
      : base(classType, name, oldValue, newValue)
    {
      ClearAnalysisResult = clearAnalysisResult;
    }
    public LorvaraCellBeamChangeEventArgs(LorvaraChangeEventArgs e)
      : base(e)
    {
      ClearAnalysisResult = true;//using the version without control parameter will always assume to clear analysis
    }
    public LorvaraCellBeamChangeEventArgs(LorvaraChangeEventArgs e, bool clearAnalysisResult)
      : base(e)
    {
      // Copies the base values, but the clear flag comes from the argument, not from e.
      ClearAnalysisResult = clearAnalysisResult;
    }
    /// <summary>
    /// Step trigger the analysis reset, default is true
    /// </summary>
    public bool ClearAnalysisResult { get; set; }
  }
}
