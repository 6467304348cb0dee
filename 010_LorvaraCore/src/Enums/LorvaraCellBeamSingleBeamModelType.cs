namespace Lorvara.Core.Enums
{
    /// <summary>
    /// The beam system a single-beam model is designed as.
    /// </summary>
    public enum LorvaraCellBeamSingleBeamModelType
    {
        Cellbeam, FENVAVIA, PlateBeam, Undefined
        , UBPFC = Cellbeam, CELLBEAM = Cellbeam, USFLOORBEAM = FENVAVIA
    }
}
