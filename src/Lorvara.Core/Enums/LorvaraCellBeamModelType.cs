/*
 * Model kind: SingleBeam (0), SingleColumn (1) or Floor (2).
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamModelType
    {     
        SingleBeam,
        SingleColumn, 
        Floor
    }
}
