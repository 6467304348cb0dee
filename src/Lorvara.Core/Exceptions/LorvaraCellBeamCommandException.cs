namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// LorvaraCellBeamCommandException class will be thrown when a command reports an error.
  /// </summary>
  public class LorvaraCellBeamCommandException : LorvaraCellBeamAppException
  {
    /// <summary>
    /// Stores the Caption passed in the message
    /// </summary>
    public string Caption;

    /// <summary>
    /// Stores the Key passed in the message
    /// </summary>
    public string Key;

    /// <summary>
    /// Creates a new instance of the <see cref="LorvaraCellBeamCommandException"/>
    /// class with a specified message, caption and key.</summary>
    /// <param name="msg"></param>
    /// <param name="caption"></param>
    /// <param name="key"></param>
    public LorvaraCellBeamCommandException(string msg, string caption, string key)
      : base(msg)
    {
      // Caption and Key are stored as given, for the handler that shows the message.
      Caption = caption;
      Key = key;
    }
  }
}
