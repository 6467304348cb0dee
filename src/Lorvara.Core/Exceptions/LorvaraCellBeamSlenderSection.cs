namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when the beam profile is too slender.
  /// </summary>
  public class LorvaraCellBeamSlenderSection : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Uses the string constructor, so CapacityRatio stays 0.
    /// </summary>
    public LorvaraCellBeamSlenderSection(string msg)
      : base(msg)
    {
    }
  }
}
