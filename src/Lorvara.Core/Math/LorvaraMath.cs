/*
 * Small numeric helpers: the minimum of three or four values, linear scans of an array for its
 * largest, smallest or largest absolute entry together with its index, integer powers,
 * element-wise array equality and a relative spread test. All methods are static.
 */
#region using

using System.Collections.Generic;

#endregion

namespace Lorvara.Core.Math
{
    /// <summary>
    /// 算式用クラス
    /// </summary>
    public sealed class LorvaraMath
    {
        /// <summary>
        /// System.Math.Min returns NaN when either argument is NaN, so one NaN makes the result
        /// NaN.
        /// </summary>
        public static double Min(double value1, double value2, double value3)
        {
            return System.Math.Min(System.Math.Min(value1, value2), value3);
        }
        public static double Min(double value1, double value2, double value3, double value4)
        {
            return System.Math.Min(System.Math.Min(value1, value2), System.Math.Min(value3, value4));
        }

        /// <summary>
        /// 配列から最大値を見つける
        /// </summary>
        public static double FindMax(double[] array)
        {
            int i = 0;
            return FindMax(array, ref i);
        }

        /// <summary>
        /// 配列から最大値を見つける
        /// インデックスも見つける
        /// 同じ値が有ったら、最小のインデックスのものを使う
        /// </summary>
        public static double FindMax(double[] array, ref int maxValueIndex)
        {
            // An empty array throws IndexOutOfRangeException here. The strict > keeps the first of
            // equal maxima, so {3, 5, 5} gives index 1.
            double maxValue = array[0];
            maxValueIndex = 0;

            for (int i = 0; i < array.Length; i++)
            {
                if (array[i] > maxValue)
                {
                    maxValue = array[i];
                    maxValueIndex = i;
                }
            }
            return maxValue;
        }

        /// <summary>
        /// 配列から最大値を見つける
        /// インデックスも見つける
        /// 同じ値が有ったら、一番大きいインデックスのものを使う
        /// </summary>
        public static double FindLastMax(double[] array, ref int maxValueIndex)
        {
            // The >= moves the index to the last of equal maxima, so {3, 5, 5} gives index 2.
            double maxValue = array[0];
            maxValueIndex = 0;

            for (int i = 0; i < array.Length; i++)
            {
                if (array[i] >= maxValue)
                {
                    maxValue = array[i];
                    maxValueIndex = i;
                }
            }
            return maxValue;
        }
        /// <summary>
        /// 配列から絶対値が最大値を見つける
        /// インデックスも見つける
        /// </summary>
        public static double FindAbsMax(double[] array, ref int maxValueIndex)
        {
            // Returns the absolute value, not the signed entry: {−7, 4} gives 7 at index 0.
            double maxValue = System.Math.Abs(array[0]);
            maxValueIndex = 0;

            for (int i = 0; i < array.Length; i++)
            {
                if (System.Math.Abs(array[i]) > maxValue)
                {
                    maxValue = System.Math.Abs(array[i]);
                    maxValueIndex = i;
                }
            }
            return maxValue;
        }
        /// <summary>
        /// 配列から最小値を見つける
        /// </summary>
        public static double FindMin(double[] array)
        {
            int i = 0;
            return FindMin(array, ref i);
        }

        /// <summary>
        /// 配列から最小値を見つける
        /// インデックスも見つける
        /// </summary>
        public static double FindMin(double[] array, ref int minValueIndex)
        {
            // The strict < keeps the first of equal minima; an empty array throws as in FindMax.
            double minValue = array[0];
            minValueIndex = 0;

            for (int i = 0; i < array.Length; i++)
            {
                if (array[i] < minValue)
                {
                    minValue = array[i];
                    minValueIndex = i;
                }
            }
            return minValue;
        }

        /// <summary>
        /// ２乗を計算する
        /// </summary>
        public static double Pow2(float x)
        {
            // x * x is computed in float and then widened, so it has float precision and overflows
            // to infinity above about 1.8e19.
            return x * x;
        }
        /// <summary>
        /// ２乗を計算する
        /// </summary>
        public static double Pow2(double x)
        {
            return x * x;
        }

        /// <summary>
        /// ３乗を計算する
        /// </summary>
        public static double Pow3(double x)
        {
            return x * x * x;
        }

        /// <summary>
        /// ４乗を計算する
        /// </summary>
        public static double Pow4(double x)
        {
            return x * x * x * x;
        }

        public static bool ArraysEqual<T>(T[] a1, T[] a2)
        {
            // The same reference, including both null, counts as equal and a single null does not.
            // Otherwise the lengths are compared, then each pair through
            // EqualityComparer<T>.Default, stopping at the first difference.
            if (a1 == a2) return true;

            if (a1 == null || a2 == null) return false;

            if (a1.Length != a2.Length) return false;

            EqualityComparer<T> comparer = EqualityComparer<T>.Default;
            for (int i = 0; i < a1.Length; i++)
            {
                if (!comparer.Equals(a1[i], a2[i])) return false;
            }
            return true;
        }

        /// <summary>
        /// 全配列要素が与えられた許容値の範囲内であるか否かを判定する
        /// </summary>
        /// <param name="ar">判定する配列</param>
        /// <param name="tolerance">判定基準（0.05=5％以内なら許容など）</param>
        /// <returns></returns>
        public static bool AreItemsEqual(double[] ar, double tolerance)
        {
            // An empty array throws inside FindMax. An all-zero array gives 0 > 0, which is false,
            // so it counts as equal; with tolerance 0 only identical values pass.
            double i1 = FindMax(ar);
            double i2 = FindMin(ar);

            // The spread max - min is compared with the tolerance times the larger absolute of max
            // and min. For example, {10, 10.4} with tolerance 0.05 gives true.
            if(System.Math.Abs(i1 - i2) > tolerance * System.Math.Max(System.Math.Abs(i1), System.Math.Abs(i2)))
            {
                return false;
            }
           

            return true;
        }
    }
}
