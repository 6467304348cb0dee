/*
 * Limit states Ultimate 0 and Serviceability 1; ULS_Flexural 10 and SrAbove 11 sit apart.
 */
namespace Lorvara.Core.Enums
{
    using System.Web;

    using Lorvara.Core.Utility;

    public enum LorvaraLimitState
    {
        Ultimate, Serviceability
        , ULS = Ultimate, SLS = Serviceability, Servicibility = Serviceability, ULS_Flexural = 10
        , SrAbove = 11
    }
}
