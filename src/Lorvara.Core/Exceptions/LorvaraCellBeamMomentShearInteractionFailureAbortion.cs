namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when an analysis stops due to combined moment - shear failure
  /// </summary>
  public class LorvaraCellBeamMomentShearInteractionFailureAbortion : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Carries the capacity ratio from the failed combined moment and shear check.
    /// </summary>
    public LorvaraCellBeamMomentShearInteractionFailureAbortion(double capacityRatio)
      : base(capacityRatio)
    {
    }
  }
}
