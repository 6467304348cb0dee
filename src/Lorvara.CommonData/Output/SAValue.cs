/*
 * Groups three doubles, C, L and R, with no logic.
 */
namespace Lorvara.CommonData.Output
{
    public class SAValue
    {
        public double C { get; set; }
        public double L { get; set; }
        public double R { get; set; }
    }
}
