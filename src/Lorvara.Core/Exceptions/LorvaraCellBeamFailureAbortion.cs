namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// This is an exception that can be used when an analysis goes irrecoverable
  /// and we need to terminate the analysis.
  /// </summary>
  public class LorvaraCellBeamFailureAbortion : LorvaraCellBeamAppException
  {
    /// <summary>
    /// Maximum capacity ratio    
    /// </summary>
    public double CapacityRatio { get; set; }

    /// <summary>
    /// Constructs a LorvaraCellBeamFailureAbortion with a given  capacity ratio
    /// as input    
    /// </summary>
    /// <param name="capacityRatio"></param>
    public LorvaraCellBeamFailureAbortion(double capacityRatio) : base("FailureAbortion")
    {
      // Sets the message to the fixed text "FailureAbortion". The string constructor leaves
      // CapacityRatio at 0.
      CapacityRatio = capacityRatio;
    }

    /// <summary>
    /// Constructs a LorvaraCellBeamFailureAbortion with a given MSG    
    /// </summary>
    /// <param name="msg"></param>
    public LorvaraCellBeamFailureAbortion(string msg) : base(msg)
    {
    }
  }
}
