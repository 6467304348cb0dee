namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Selects the limit set applied to the FENVAVIA slab interface.
    /// </summary>
    public enum LorvaraCellBeamFenvaviaInterfaceConstruction
    {
        NoXLimit,
        SmallXLimit,
        BigXlimit
        , BigXLimit = BigXlimit, BigL = BigXlimit, SmallL = SmallXLimit, LightInfill = NoXLimit
    }
}
