namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an analysis stops because of infinite loop, which caused by web post horizontal shear check failed 
  /// </summary>
  public class LorvaraCellBeamHorizontalShearAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio from the failed web post horizontal shear check.
    /// </summary>
    public LorvaraCellBeamHorizontalShearAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
