/*
 * A natural cubic spline through a set of points. The constructor keeps the point arrays and calls
 * Intr, which computes the interval widths h and the coefficients a by solving a tridiagonal
 * system. GetValue and FindMaxY then evaluate the spline interval by interval from these arrays,
 * sampling each interval at a fixed number of points instead of at the exact x.
 */
#region using

using System;

#endregion

namespace Lorvara.Core.Math
{
    /// <summary>
    /// 3次スプライン関数
    /// intrによって係数aを求め、GetValueによって
    /// xco,ycoで定義された点列中のxにおけるyの値を算出する
    /// </summary>
    public class LorvaraCubicSplineInterpolation
    {
        #region private data

        /// <summary>
        /// a holds the spline's second derivatives at the points. a[0] and a[n−1] are never
        /// written, so both ends keep zero curvature. With fewer than three points every a is 0 and
        /// the spline is the straight line between points.
        /// </summary>
        private readonly double[] a;
        /// <summary>
        /// h[i] is x[i] − x[i−1] for i ≥ 1; h[0] stays 0 and is never read.
        /// </summary>
        private readonly double[] h;
        /// <summary>
        /// The caller's arrays are kept by reference, so later changes to them show up in GetValue
        /// while a and h keep the values computed at construction.
        /// </summary>
        private readonly double[] m_xCoords;
        private readonly double[] m_yCoords;

        /// <summary>
        /// Number of samples taken per interval by GetValue and FindMaxY.
        /// </summary>
        private const double precision = 10;

        #endregion

        #region Constructors

        public LorvaraCubicSplineInterpolation(
            double[] xCoords,
            double[] yCoords)
        {
            // copy pointers to values
            m_xCoords = xCoords;
            m_yCoords = yCoords;

            // The array sizes come from yCoords while Intr loops over xCoords, so both must have
            // the same length. xCoords must strictly increase, because every h is used as a
            // divisor.
            int n = yCoords.Length;

            a = new double[n];
            h = new double[n];

            Intr(xCoords, yCoords, ref h, ref a);
        }

        #endregion

        #region public method

        /// <summary>
        /// 値取得		
        /// </summary>
        public double GetValue(double xValue)
        {
            // Picks the first interval [x[i−1], x[i]] that holds xValue; outside the points the
            // result is NaN.
            int idx = -1;
            for (int i = 1; i <= m_xCoords.Length - 1; i++)
            {
                if (xValue >= m_xCoords[i - 1] && xValue <= m_xCoords[i])
                {
                    idx = i;
                    break;
                }
            }
            if (idx == -1)
            {
                return double.NaN;
            }
            double minDelta = double.MaxValue;
            double minY = 0;
            double d = 0;
            double p = 0, q = 0;
            double ynew = 0;
            // Evaluates the spline at x[i−1] + h·k/10 for k = 1..10 and returns the value at the
            // sample nearest xValue, so the left end is never sampled. For the interval [0, 2] and
            // xValue 0.33, the samples are 0.2 apart and the value at 0.4 is returned. At d = h
            // the formula reduces to y[i].
            for (int i = 1; i <= precision; i++)
            {
                d = h[idx] * i / precision;
                p = h[idx] - d;
                ynew = (-a[idx - 1] / 6.0 * (p + h[idx]) * d + m_yCoords[idx - 1]) * p + (-a[idx] / 6.0 * (d + h[idx]) * p + m_yCoords[idx]) * d;
                ynew /= h[idx];
                q = m_xCoords[idx - 1] + d;
                if (minDelta > System.Math.Abs(q - xValue))
                {
                    minDelta = System.Math.Abs(q - xValue);
                    minY = ynew;
                }
            }
            return minY;
        }

        /// <summary>
        /// m_xCoords,m_yCoordsで定義された点列中の最大のyと、
        /// それに対応する点のxを返す
        /// </summary>
        public double FindMaxY(ref double xmax)
        {
            int n = m_yCoords.Length;
            // yMax is taken from the first point evaluated, so a curve that is negative everywhere still
            // gives its true maximum. With no samples, 0 is returned and xmax keeps the caller's value.
            double yMax = 0;
            bool found = false;
            // Uses the same ten samples per interval as GetValue, so x[0] itself is never tested.
            // The strict < keeps the earlier sample when two are equal.
            for (int i = 1; i <= n - 1; i++)
            {
                for (int j = 1; j <= precision; j++)
                {
                    double delta = h[i] * j / precision;
                    double p = h[i] - delta;
                    double x = m_xCoords[i - 1] + delta;
                    double ynew = ((-a[i - 1] / 6.0 * (p + h[i]) * delta + m_yCoords[i - 1]) * p + (-a[i] / 6.0 * (delta + h[i]) * p + m_yCoords[i]) * delta) / h[i];
                    if (!found || yMax < ynew)
                    {
                        found = true;
                        yMax = ynew;
                        xmax = x;
                    }
                }
            }

            return yMax;
        }

        #endregion

        #region private

        //	3次スプラインによるデータ補間係数を求めるプログラム
        //
        //	1.	csplnは、3次代スプラインによるデータ補間係数を求めるためのものである。
        //
        //	2.	用法
        //		CALL csspln(xi, fi, h, c, n)
        //	   n: データ個数として、配列xiとfiには、xiが単調増加するデータ xi(i), fi(i) (i=1,2,...,n) を格納しておくものとする。
        //	   また、下の出力の説明に示すように、坂HCも入出力指定として、プログラム呼び出し文に示すようにしておくものとする。
        //	
        //	3.	出力: 入力指定に示した配列hおよびcに格納される。
        //			h: h(i)=xi(i+1)-xi(i) (i=1,2,...,n-1)
        //			c: 各データ間の補間係数
        //		また、n<=2で呼び出されると、前記配列hの内容をそのままにして、配列cにはCに0を格納して返る。 
        private void Intr(double[] xCoords, double[] yCoords, ref double[] h, ref double[] a)
        {
            // Row i relates the second derivatives at i−1, i and i+1, with weights h[i]/6, (h[i] +
            // h[i+1])/3 and h[i+1]/6, to the change in slope at point i. The solve overwrites
            // a[1..n−2] in place. For the points (0,0), (1,1), (2,0): diag[1] = 2/3 and the right
            // side is −2, so a[1] = −3.
            int n = xCoords.Length;
            if (n > 1)
            {
                for (int i = 1; i <= n - 1; i++)
                {
                    h[i] = xCoords[i] - xCoords[i - 1];
                }

                if (n > 2)
                {
                    double[] sub = new double[n - 1];
                    double[] diag = new double[n - 1];
                    double[] sup = new double[n - 1];

                    for (int i = 1; i <= n - 2; i++)
                    {
                        diag[i] = (h[i] + h[i + 1]) / 3;
                        sup[i] = h[i + 1] / 6;
                        sub[i] = h[i] / 6;
                        a[i] = (yCoords[i + 1] - yCoords[i]) / h[i + 1] - (yCoords[i] - yCoords[i - 1]) / h[i];
                    }
                    solveTridiag(sub, diag, sup, ref a, n - 2);
                }
            }
        }

        //	三重綾の解法
        private void solveTridiag(double[] sub, double[] diag, double[] sup, ref double[] b, int n)
        {
            // Thomas algorithm. Forward elimination turns sub into multipliers and reduces diag,
            // both in place; back substitution then leaves the solution in b. Indices run from 1
            // to n.
            int i;
            for (i = 2; i <= n; i++)
            {
                sub[i] = sub[i] / diag[i - 1];
                diag[i] = diag[i] - sub[i] * sup[i - 1];
                b[i] = b[i] - sub[i] * b[i - 1];
            }
            b[n] = b[n] / diag[n];
            for (i = n - 1; i >= 1; i--)
                b[i] = (b[i] - sup[i] * b[i + 1]) / diag[i];
        }

        #endregion
    }
}
