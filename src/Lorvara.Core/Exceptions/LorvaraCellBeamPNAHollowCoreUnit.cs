namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when checks abort due to the plastic neutral axis being in the hollow core unit (shell cracking)
  /// </summary>
  public class LorvaraCellBeamPNAHollowCoreUnit : LorvaraCellBeamFailureAbortion
  {
    /// <summary>
    /// Uses the string constructor, so CapacityRatio stays 0.
    /// </summary>
    public LorvaraCellBeamPNAHollowCoreUnit()
      : base("Plastic neutral axis is in concrete slab.\nThis case is not permitted when hollow core units are used.\nTry either increasing the beam size or reducing the shear connection")
    {
    }
  }
}
