namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when plastic hinge is forced to location under load 
  /// due to failure in vertical shear local web post or longitudinal web shear checks.
  /// </summary>
  public class LorvaraCellBeamVerticalShearFailureAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio from the failed vertical shear or longitudinal web shear check.
    /// </summary>
    public LorvaraCellBeamVerticalShearFailureAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
