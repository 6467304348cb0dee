/*
 * Whether deck voids are filled, Unfilled 0 or Filled 1; NotFilled is the same value as Unfilled.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxDeckVoid
    {
        Unfilled = 0,
        Filled = 1
        , NotFilled = Unfilled
    }
}
