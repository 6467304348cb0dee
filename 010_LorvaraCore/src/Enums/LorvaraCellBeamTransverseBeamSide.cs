namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Values One and Two are bit flags, so Both (3) is One combined with Two.
    /// </summary>
    public enum LorvaraCellBeamTransverseBeamSide
    {
        Undefined = -1, One = 1, Two = 2, Both = 3
    }
}
