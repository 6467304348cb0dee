namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when analysis stops because the dynamic check fails.
  /// </summary>
  public class LorvaraCellBeamDynamicAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio reached when the dynamic check failed.
    /// </summary>
    public LorvaraCellBeamDynamicAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
