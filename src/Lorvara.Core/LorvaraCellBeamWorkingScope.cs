namespace Lorvara.Core
{
  /// <summary>
  /// The scope the program works in; only Public is open without the scope key.
  /// </summary>
  public enum LorvaraCellBeamWorkingScope
  {
    Public = 0,
    Dalrezo = 1,
    Lanvirio = 2
  }
}
