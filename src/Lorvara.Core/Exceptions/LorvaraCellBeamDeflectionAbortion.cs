namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an analysis stops because the deflection check fails.
  /// </summary>
  public class LorvaraCellBeamDeflectionAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio reached when the deflection check failed.
    /// </summary>
    public LorvaraCellBeamDeflectionAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
