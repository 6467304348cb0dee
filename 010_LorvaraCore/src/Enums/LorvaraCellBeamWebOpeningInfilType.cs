namespace Lorvara.Core.Enums
{
    public enum LorvaraCellBeamWebOpeningInfilType
    {
        /// <summary>
        /// Infill of a web opening: the full opening or one half, named by the side it fills.
        /// </summary>
        UnDefined = -1, FULL = 1, HALFLEFT = 2, HALFTOP = 3, HALFRIGHT = 4, HALFBTM = 5
    }
}
