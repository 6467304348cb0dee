namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an analysis stops because stress check fails.
  /// </summary>
  public class LorvaraCellBeamStressAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio from the failed stress check.
    /// </summary>
    public LorvaraCellBeamStressAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
