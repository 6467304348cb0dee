/*
 * Cellbeam, FENVAVIA, PlateBeam and Undefined take 0 to 3 in order, so a default value is
 * Cellbeam.
 */
namespace Lorvara.Core.Enums
{
    /// <summary>
    /// The beam system a single-beam model is designed as.
    /// </summary>
    public enum LorvaraCellBeamSingleBeamModelType
    {
        /// <summary>
        /// Every later name is an alias of one of the first three, except Steel, which has its own
        /// value, 10.
        /// </summary>
        Cellbeam, FENVAVIA, PlateBeam, Undefined
        , UBPFC = Cellbeam, CELLBEAM = Cellbeam, Cell = Cellbeam, Compsite = Cellbeam
        , USFLOORBEAM = FENVAVIA, UltraSlimFloorBeam = FENVAVIA, Plate = PlateBeam
        , Steel = 10, General = Cellbeam, BritishSteel = Cellbeam, Bare = Cellbeam
        , Default = Cellbeam, Cbx = Cellbeam, BBeam = Cellbeam, Composite = Cellbeam
        , OptimizedBeam = FENVAVIA, EN = FENVAVIA, Plug = FENVAVIA, TransverseBeam = FENVAVIA
    }
}
