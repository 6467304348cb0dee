namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Selects which check a load combination serves.
    /// </summary>
    enum LorvaraCbxPartialSafetyFactorType
    {
        LIMITSTATE = 0, /* Limit State partial safety factor */
        FIRE = 1, /* Fire partial safety factor */
        SERVICIBILITY = 2 /* Servicibility partial safety factor */
        , ULTIMATE = LIMITSTATE
    }
}
