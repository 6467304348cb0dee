/*
 * Two mesh options, MeshA 0 and MeshB 1, each with a label.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraPCUMeshType
    {
        [LorvaraEnumStringValue("Mesh A")]
        MeshA,
        [LorvaraEnumStringValue("Mesh B")]
        MeshB
    }
}
