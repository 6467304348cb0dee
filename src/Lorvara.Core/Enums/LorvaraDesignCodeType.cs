namespace Lorvara.Core.Enums
{
    using System.Web;

    using Lorvara.Core.Utility;

    /// <summary>
    /// Provide a list of supported Standard Design Codes.
    /// </summary>
    public enum LorvaraDesignCodeType
    {
        /// <summary>
        /// The design codes a model can be checked against.
        /// </summary>
        BS5950, 
        [LorvaraEnumStringValue("Eurocodes")]
        EC
        , EC4Plus = 10, LORVARA_P350 = 11, BS = BS5950, BritishStandards = BS5950
        , Eurocode = EC, Eurocodes = EC, DC_PD6687_2010 = EC
    }
}
