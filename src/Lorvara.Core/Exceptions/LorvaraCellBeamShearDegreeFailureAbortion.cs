namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an analysis stops because the mimnimum shear connection degree check fails.
  /// </summary>
  public class LorvaraCellBeamShearDegreeFailureAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// The load combination in which the minimum shear connection degree was not met.
    /// </summary>
    public int LoadCombinationId;

    public LorvaraCellBeamShearDegreeFailureAbortion(string msg, int loadCombId)
      : base(msg)
    {
      LoadCombinationId = loadCombId;
    }
  }
}
