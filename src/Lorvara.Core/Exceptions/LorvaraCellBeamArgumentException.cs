namespace Lorvara.Core.Exceptions
{
  /// <summary>
  ///   LorvaraCellBeamArgumentException class will be thrown when an argument is found to be invalid.
  /// </summary>
  public class LorvaraCellBeamArgumentException : LorvaraCellBeamAppException
  {
    /// <summary>
    /// Creates a new instance of the LorvaraCellBeamArgumentException class with a specified error message.
    /// </summary>
    /// <param name="msg"></param>
    public LorvaraCellBeamArgumentException(string msg)
      : base(msg)
    {
    }
  }
}
