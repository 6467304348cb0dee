namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Chooses whether the plug capacity check is run or skipped.
    /// </summary>
    public enum LorvaraFenvavia_en_plug_type
    {
        plug_reinforced = 0, //!< reinforced plug : check plug capacity
        plug_unreinforced = 1 //!< unreinforced plug : skips plug capacity check
        , StraightBars = plug_reinforced, EnlargedPlugs = plug_unreinforced
    }
}
