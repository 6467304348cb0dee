namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an FENVAVIA analysis stops
  /// </summary>
  public class LorvaraCellBeamFENVAVIAFailureAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio at which the FENVAVIA check stopped.
    /// </summary>
    public LorvaraCellBeamFENVAVIAFailureAbortion(double capacityRatio) : base(capacityRatio)
    {
    }
  }
}
