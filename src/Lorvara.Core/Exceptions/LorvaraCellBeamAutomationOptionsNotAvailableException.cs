namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception to use when automation options are enabled,
  /// but they are not available for this bay unit.
  /// </summary>
  public class LorvaraCellBeamAutomationOptionsNotAvailableException : LorvaraCellBeamAppException
  {
    /// <summary>
    /// The message is fixed, so there is nothing to pass in.
    /// </summary>
    public LorvaraCellBeamAutomationOptionsNotAvailableException()
      : base("Selected Automation options are not available for this bay unit.")
    {
    }
  }
}
