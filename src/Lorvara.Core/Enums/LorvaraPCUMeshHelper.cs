using System.Globalization;
using System.Linq;

namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Reinforcement meshes, each held as "name|area" with the area in mm²/m: the square A meshes
    /// that slabs use, and the B meshes that precast units may take as well (BS 4483 sizes; the
    /// Dutch annex names its own meshes).
    /// </summary>
    public static class LorvaraPCUMeshHelper
    {
        private static readonly string[] s_AMeshes = { "A142|142", "A193|193", "A252|252", "A393|393" };
        private static readonly string[] s_BMeshes = { "B283|283", "B385|385", "B503|503" };
        private static readonly string[] s_NLAMeshes = { "P188A|188", "P335A|335" };

        /// <summary>
        /// The area of a mesh given as "name|area", or of a plain number; 0 for a slab with no mesh.
        /// </summary>
        public static double AsDouble(this string mesh)
        {
            return string.IsNullOrEmpty(mesh) ? 0 : double.Parse(mesh.Substring(mesh.LastIndexOf('|') + 1), CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Every mesh of the annex, as "name|area".
        /// </summary>
        public static string[] GetAllMeshList(LorvaraECAnnexType annex)
        {
            return annex == LorvaraECAnnexType.Netherlands ? s_NLAMeshes.ToArray() : s_AMeshes.Concat(s_BMeshes).ToArray();
        }

        /// <summary>
        /// The names of every mesh of the annex.
        /// </summary>
        public static string[] AsStrings(LorvaraECAnnexType annex)
        {
            return Names(GetAllMeshList(annex));
        }

        /// <summary>
        /// The names of the square (A) meshes of the annex.
        /// </summary>
        public static string[] GetAMeshAsStrings(LorvaraECAnnexType annex)
        {
            return Names(annex == LorvaraECAnnexType.Netherlands ? s_NLAMeshes : s_AMeshes);
        }

        private static string[] Names(string[] meshes)
        {
            return meshes.Select(m => m.Substring(0, m.IndexOf('|'))).ToArray();
        }
    }
}
