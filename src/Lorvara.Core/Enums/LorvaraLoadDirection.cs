/*
 * Load directions 0 to 6 in listed order, with XYZ at 10; LD_VERT maps to GLOBALZ and LD_HORZ to
 * GLOBALY.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Describes the Load direction.
    /// </summary>
    public enum LorvaraLoadDirection
    {
        GLOBALX, GLOBALY, GLOBALZ, LOCALX, LOCALY, LOCALZ, UnKnown
        , XYZ = 10, LD_VERT = GLOBALZ, LD_HORZ = GLOBALY, LD_Torsion = LOCALX
    }
}
