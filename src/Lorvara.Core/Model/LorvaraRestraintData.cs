/*
 * Holds a k and x pair and builds arrays of them, filled with new zeroed objects or with new
 * objects copying a source's values, so editing the copy leaves the source alone.
 */
using Lorvara.Core.Enums;

namespace Lorvara.Core.Model
{
    /// <summary>
    /// Temporary solution for restraint data... 
    /// </summary>
    public class LorvaraRestraintData :  ILorvaraRestraintData
    {
        public double k { get; set; }
        public double x { get; set; }

        public static LorvaraRestraintData[] CreateArray(int n)
        {
            LorvaraRestraintData[] retArray = new LorvaraRestraintData[n];
            for (int ii = 0; ii < n; ii++)
            {
                 retArray[ii] = new LorvaraRestraintData();
            }
            return retArray;
        }

        public static LorvaraRestraintData[] CopyArray(LorvaraRestraintData[] source)
        {
            // A null source array throws here, and a null element throws when its x is read.
            LorvaraRestraintData[] ret = new LorvaraRestraintData[source.Length];
            for (int ii = 0; ii < ret.Length; ii++)
            {
                ret[ii] = new LorvaraRestraintData();
                ret[ii].x = source[ii].x;
                ret[ii].k = source[ii].k;
            }
            return ret;
        }
    }
}
