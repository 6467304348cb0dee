namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// This is an exception to use when the analysis stops because of problems in the web post.
  /// </summary>
  public class LorvaraCellBeamWebPostAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio from the failed web post check.
    /// </summary>
    public LorvaraCellBeamWebPostAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
