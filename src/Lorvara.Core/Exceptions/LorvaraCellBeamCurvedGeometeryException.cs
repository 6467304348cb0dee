/*
 * Wraps a caller-supplied message in the base application exception and adds no state of its own.
 */
namespace Lorvara.Core.Exceptions
{
  /// <summary>
  /// Exception
  /// </summary>
  public class LorvaraCellBeamCurvedGeometeryException : LorvaraCellBeamAppException
  {
    public LorvaraCellBeamCurvedGeometeryException(string msg)
      : base(msg)
    {
    }
  }
}
