namespace Lorvara.Core.Exceptions
{
  /// <summary>
  ///   LorvaraCellBeamCBXExportNotAvailableException class will be thrown when 
  ///   CBX cannot be exported due to some condition not being met
  /// </summary>
  public class LorvaraCellBeamCBXExportNotAvailableException : LorvaraCellBeamAppException
  {
    /// <summary>
    /// Creates a new instance of the LorvaraCellBeamCBXExportNotAvailableException class with a specified error message.
    /// </summary>
    /// <param name="msg"></param>
    public LorvaraCellBeamCBXExportNotAvailableException(string msg)
      : base(msg)
    {
    }
  }
}
