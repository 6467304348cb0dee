namespace Lorvara.Core.Enums
{
    /// <summary>
    /// The beam system a single-beam model is designed as.
    /// </summary>
    public enum LorvaraCellBeamSingleBeamModelType
    {
        Cellbeam, FENVAVIA, PlateBeam, Undefined
        , Cell = Cellbeam
        , Plate = PlateBeam
        , Compsite = Cellbeam
        , Steel = 10
        , UBPFC = Cellbeam, CELLBEAM = Cellbeam, USFLOORBEAM = FENVAVIA
        , Composite = Cellbeam, SECTION_ASSESSMENT = Cellbeam, BBeam = Cellbeam
        , Cbx = Cellbeam
    }
}
