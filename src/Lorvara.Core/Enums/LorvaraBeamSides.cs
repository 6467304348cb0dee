/*
 * Side codes where Both (3) is One plus Two; Left aliases Two.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraBeamSides
    {
        Undefined = -1, One = 1, Two = 2, Both = 3
        , None = Undefined, Side1 = One, Side2 = Two, BothSides = Both, Left = Two
    }
}
