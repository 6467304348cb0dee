using System;

namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Wrapper class around the Exception class to ensure that the exception 
  /// handler does not catch the same exception twice.
  /// </summary>
  public class LorvaraNativeException : Exception
  {
    /// <summary>
    /// Shared by every thread; each new instance overwrites it.
    /// </summary>
    protected static LorvaraNativeException m_LastException;
    protected bool m_Handled;

    /// <summary>
    /// LorvaraNativeException constructor. Wrapps a valid .NET exception
    /// </summary>
    /// <param name="exception">An initialized Exception object</param>
    /// <param name="innerException">Original exception. Use null if not original exception</param>
    public LorvaraNativeException(Exception exception, Exception innerException = null)
      : base(exception.Message, innerException)
    {
      // Wrapping an already wrapped exception keeps its Handled flag, so a handler does not
      // process it a second time.
      if (exception is LorvaraNativeException)
        m_Handled = ((LorvaraNativeException)exception).m_Handled;
      else
        m_Handled = false;
      // Records this instance as the one GetLastException returns.
      m_LastException = this;
    }

    /// <summary>
    /// LorvaraNativeException constructor. Wrapps a valid .NET exception
    /// </summary>
    /// <param name="message">Exception message</param>
    /// <param name="handled">Weather this exception has been handled or not</param>
    /// <param name="innerException">Original exception. Use null if not original exception</param>
    public LorvaraNativeException(String message, bool handled = false, Exception innerException = null)
      : base(message, innerException)
    {
      m_Handled = handled;
      m_LastException = this;
    }

    public bool Handled
    {
      get { return m_Handled; }
    }

    /// <summary>
    /// Gets the last exception
    /// </summary>
    /// <returns>The last exception to be called</returns>
    public static LorvaraNativeException GetLastException()
    {
      // Returns the most recently constructed instance, or null if none has been created yet.
      return m_LastException;
    }
  }
}
