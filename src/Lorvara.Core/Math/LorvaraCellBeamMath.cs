/*
 * Static helpers for the geometry of a beam bent to a circular arc between two supports, with a
 * support offset that lengthens the chord between the supports to √(L² + S²). CalcCurveParam
 * derives a corrected span and the angle theta from the radius, span and offset. calc_rise turns
 * these into the rise, the angle the arc subtends and the arc length. GetCurvePoints,
 * GetCurvePointElevation and GetDistanceAlongBeamFromLHS each call calc_rise first, then map
 * between arc length, horizontal position, height and slope in one frame whose left support is at
 * x = 0. CalcRise1 gives the rise and span of the section's outer edge, and i_atxPos picks the
 * nearest entry of a sorted array. No state is kept between calls.
 */
using System;

namespace Lorvara.Core.Math
{
    public class LorvaraCellBeamMath
    {
        public const double TinyForceValue = 0.0001;
        /// <summary>
        /// Math.Round uses banker's rounding by default, so a value exactly halfway goes to the
        /// even digit: 0.125 gives 0.12.
        /// </summary>
        public static double UnityFactor(double fac)
        {
            return System.Math.Round(fac, 2);
        }


        //
        //	"桁計算を行うために必要な曲線パラメータの計算式"
        public static void GetCurvePoints(double radius,
            double span, double supportOffset,
            double[] onCurveLocations,
            ref double[] theta, ref double[] thetaT, ref double[] thetaB,
            ref double[] xi_p, ref double[] yi)
        {

            /*
             *                                                   
             *                     ySA      yi                   
             *                     <->      <>                  
             *          ^            zxxxxxxxx                   
             *          y         oo         oo                 
             *          |      zo  |P            oo             
             *          |   zz     |                zo          
             *                     |                Or-----> x  
             *     x--> |<--  -->| q|                             
             *  --------|h|       |                             
             *    span                                          
             *    span/2*cosθ                                   

             */


            double L = span;
            double r = radius;
            double b = supportOffset;
            double rise = 0;
            double gamma = 0;
            double delta = 0;
            // calc_rise replaces L with the corrected span and returns gamma, the angle the arc
            // subtends, and delta, its length. Since gamma / delta is 1 / r, the loop below turns
            // an arc length s into the angle s / r.
            calc_rise(r, b, ref L, ref rise, ref gamma, ref delta);

            // distanceXh is the left support's x measured from the circle's leftmost point, and h
            // = √(r² − (L/2)²) is how far the centre lies below the chord. When r ≤ L/2, h stays
            // 0.
            double distanceXh = r - L / 2;
            double h = 0;
            if (r > L / 2)
            {
                h = System.Math.Sqrt((2 * distanceXh * r - distanceXh * distanceXh));
            }

            // theta1 is the angle between the horizontal through the centre and the radius to the
            // left support. For r = 10, L = 10 and offset 0 this gives distanceXh = 5, h = 8.66,
            // theta1 = 60°, gamma = 60° and delta = 10.47.
            double theta1 = System.Math.Atan(h / (r - distanceXh));

            double[] srcXi = onCurveLocations;
            yi = new double[srcXi.Length];
            xi_p = new double[srcXi.Length];
            theta = new double[srcXi.Length];
            thetaT = new double[srcXi.Length];
            thetaB = new double[srcXi.Length];

            for (int i = 0; i < srcXi.Length; i++)
            {
                // The arc length from the left support is added to the support angle; xAtP and
                // yAtP are then measured from the circle's leftmost point, with y above the
                // centre. In the example, s = 5.236 gives 90°, so xAtP = 10 and yAtP = 10, and the
                // point is x = 5, y = 1.34: the crown at mid-span.
                double angleP1P = theta1 + srcXi[i] / delta * gamma;
                double xAtP = r * (1.0 - System.Math.Cos(angleP1P));
                double yAtP = System.Math.Sqrt((2 * xAtP * r - xAtP * xAtP));
                double pointX = xAtP - distanceXh;
                double pointY = yAtP - h;
                yi[i] = pointY;
                xi_p[i] = pointX;
                // theta is the direction of the radius to the point, measured from the horizontal
                // on the left: below π/2 left of the centre, π/2 straight above it, above π/2 on
                // the right. thetaT = π/2 − theta is the tangent slope, which in the example is
                // 30° at the left support, 0 at the crown and −30° at the right support. thetaB
                // gets the same value.
                if (r == xAtP)
                {
                    theta[i] = System.Math.PI / 2;
                }
                else if (r > xAtP)
                {
                    theta[i] = System.Math.Atan(yAtP / (r - xAtP));
                }
                else
                {
                    theta[i] = System.Math.PI - System.Math.Atan(yAtP / (xAtP - r));
                }

                thetaT[i] = System.Math.PI / 2 - theta[i];
                thetaB[i] = thetaT[i];
            }
            // A first x that rounds to 0 at four decimals is set to exactly 0, dropping
            // trigonometric residue. An empty location array makes this index throw.
            if (System.Math.Round(xi_p[0], 4) == 0.0)
                xi_p[0] = 0;

        }

        //
        //	"標高を求める"
        public static void GetCurvePointElevation(double radius,
            double span, double supportOffset,
            double[] xi_p, ref double rise, ref double[] yi,
            ref double[] theta, ref double[] thetaT, ref double[] thetaB)
        {
            double L = span;
            double r = radius;
            double b = supportOffset;
            double gamma = 0;
            double delta = 0;
            // This runs the mapping of GetCurvePoints from the other side. Each x is given in the
            // support frame, so xAtP is x + distanceXh, and the height and angles follow from the
            // circle equation; rise comes back from calc_rise as the arc's rise. For r = 10, span
            // 10 and x = 5: xAtP = 10, y = 10 − 8.66 = 1.34 and theta = π/2.
            calc_rise(r, b, ref L, ref rise, ref gamma, ref delta);

            double distanceXh = r - L / 2;
            double h = 0;
            if (r > L / 2)
            {
                h = System.Math.Sqrt((2 * distanceXh * r - distanceXh * distanceXh));
            }

            yi = new double[xi_p.Length];
            theta = new double[xi_p.Length];
            thetaT = new double[xi_p.Length];
            thetaB = new double[xi_p.Length];

            for (int i = 0; i < xi_p.Length; i++)
            {
                double xAtP = xi_p[i] + distanceXh;

                double yAtP = System.Math.Sqrt((2 * xAtP * r - xAtP * xAtP));

                double pointY = yAtP - h;
                yi[i] = pointY;

                if (r == xAtP)
                {
                    theta[i] = System.Math.PI / 2;
                }
                else if (r > xAtP)
                {
                    theta[i] = System.Math.Atan(yAtP / (r - xAtP));
                }
                else
                {
                    theta[i] = System.Math.PI - System.Math.Atan(yAtP / (xAtP - r));
                }

                thetaT[i] = System.Math.PI / 2 - theta[i];
                thetaB[i] = thetaT[i];
            }
        }

        /// <summary>
        /// Inverts GetCurvePoints for a horizontal position, on a circle of radius − depth/2 whose
        /// corrected span is also recomputed. Acos(1 − xAtP / r) recovers the angle from the
        /// leftmost point; subtracting theta1 and scaling by delta / gamma, which is r, gives the
        /// arc length from the left support. With depth 0, radius 10, span 10 and xi_p = 5: (π/2 −
        /// π/3) · 10 = 5.236. Positions beyond the circle make Acos return NaN.
        /// </summary>
        public static double GetDistanceAlongBeamFromLHS(double depth,
            double radius, double span, double supportOffset, double xi_p)
        {
            double L = span;
            // radius should be neutral axis. shift it from centre to neutral axis
            double r = radius - depth / 2.0;
            double b = supportOffset;
            double rise = 0;
            double gamma = 0;
            double delta = 0;
            calc_rise(r, b, ref L, ref rise, ref gamma, ref delta);

            double distanceXh = r - L / 2;
            double h = 0;
            if (r > L / 2)
            {
                h = System.Math.Sqrt((2 * distanceXh * r - distanceXh * distanceXh));
            }

            double theta1 = System.Math.Atan(h / (r - distanceXh));
            double xAtP = xi_p + distanceXh;
            
            double angleP1P = System.Math.Acos(1.0 - xAtP / r);   // P1Pの角度
            
            return delta * (angleP1P - theta1) / gamma;
        }

        /// <summary>
        /// 桁の計算を行うために必要な曲線パラメータを計算する
        /// </summary>
        /// <param name="b_radius">曲率半径</param>
        /// <param name="s_offset">支間中央と支点の中心間距離</param>
        /// <param name="b_span">支間長</param>
        /// <param name="Gamma">*out*PS1-左支点から座標上でのxまでの角度[rad]</param>
        /// <param name="Beta">角PS1OS=β（後述）[rad]</param>
        /// <param name="psi">ψ（後述）[rad]</param>
        /// <param name="theta">*out*θ[rad]</param>
        /// <param name="revise_L">修正支間長</param>
        /// <remarks>
        /// 回り球計算書P65、P66より転載
        /// p.65
        /// ・∠OS1Aが90°の場合（※s_offset=0の場合に等しい）
        ///   θ = 2*tan^-1(bL/2/r)
        /// ・それ以外の場合
        ///   Β1 = tan^-1( √(r^2-h^2/4)/(h/2) )
        ///   Γ = Β1-tan^-1(S/L)
        ///   ψ = π/2-Β1
        ///   Lb=2rcosΓ－L
        ///   θ = tan^-1(-Lb/2/r/√(1-(Lb/2/r)^2))+2tan^-1(1)
        /// </remarks>
        /// <exception cref="Lorvara.Core.Exceptions.LorvaraCellBeamCurvedGeometeryException">アーチが描けない場合の幾何例外（曲率等が定義域外）</exception>
        private static void CalcCurveParam(double b_radius, double s_offset, double b_span,
                                           //Sin、Cosの中のPS1位置パラメータ
                                           ref double Gamma, ref double Beta, ref double psi, ref double theta
                                           //修正支間長さ
                                           , ref double revise_L
            )
        {
            // With a zero offset, revise_L stays the given span and Gamma, Beta and psi keep the
            // values the caller passed in.
            revise_L = b_span;  // スパンの修正値　初期値

            double r = b_radius;
            // With an offset, the chord between supports is H = S / sin(atan(S/L)) = √(L² + S²).
            // Beta is the angle between this chord and the radius to a support, and Gamma removes
            // the chord's slope from it. The corrected span becomes 2r·cos(Gamma), and psi = π/2 −
            // Beta is half the angle the chord subtends. A chord longer than 2r makes the square
            // root NaN, which the check below turns into the geometry exception.
            if (s_offset != 0)
            {
                //psi = tan-1(S/L) 
                double psi2 = System.Math.Atan(s_offset / revise_L);
                //H = S/sin(Ψ)
                // 支間長修正
                double H = s_offset / System.Math.Sin(psi2);
                //√(r2-(H/2)2
                double o_h = System.Math.Sqrt(r * r - H * H / 4.0);
                //β1 = tan-1{√(r2-(H/2)2)/(H/2)}
                Beta = System.Math.Atan(o_h / (H / 2.0));
                //Γ = β1-tan-1(S/L)
                Gamma = Beta - psi2;
                //Lb = 2rconΓ-L
                double revise_Lb = 2.0 * r * System.Math.Cos(Gamma) - revise_L;
                revise_L = revise_L + revise_Lb;
                //Ψ = π/2-β1
                psi = System.Math.PI / 2.0 - Beta;
            }

            //θ = tan-1(-Lb/2/r/√(1-(Lb/2/r)2))+2tan-1(1)
            double b_a = revise_L / 2.0 / r;
            // b_a is half the corrected span divided by the radius. Rounding 1 − b_a² to three
            // decimals lets a span barely wider than the diameter pass into the theta = 0 branch.
            // So b_a = 1.0002 gives a half circle, while 1.0003 rounds to −0.001 and throws, as
            // does a NaN.
            if (System.Math.Round(-b_a * b_a + 1.0, 3) < 0 || double.IsNaN(b_a))
            {
                #region geometory exception
                throw new Lorvara.Core.Exceptions.LorvaraCellBeamCurvedGeometeryException("Analysis is not available for this beam radius, beam depth and support offset. Please revise data.");
                #endregion
            }
            else if (-b_a * b_a + 1.0 <= 0)
            {
                theta = 0;
            }
            else
            {
                // This equals π/2 − asin(b_a), that is acos(b_a): the angle between the chord and
                // the radius to a support. For r = 10 and span 10, b_a = 0.5 and theta = π/3.
                theta = System.Math.Atan(-b_a / System.Math.Sqrt(-b_a * b_a + 1.0)) + 2.0 * System.Math.Atan(1.0);
            }
        }

        /// <summary>
        /// Since sin(acos(b_a)) = √(1 − b_a²), the rise is r − √(r² − (L/2)²), which is 1.34 for r
        /// = 10 and span 10. b_span is overwritten with the corrected span, so the caller's
        /// variable comes back changed.
        /// </summary>
        public static void calc_rise(double b_radius, double s_offset, ref double b_span,
                                     ref double rise, ref double s_angle, ref double length)
        {
            double Gamma = 0,
                Beta = 0,
                psi = 0,
                theta = 0,
                revise_L = 0;

            CalcCurveParam(b_radius, s_offset, b_span, ref Gamma, ref Beta, ref psi, ref theta, ref revise_L);

            //rise=R-√(R2-(L/2)2）
            rise = b_radius*(1.0 - System.Math.Sin(theta));
            
            b_span = revise_L;

            // With no offset, psi is rebuilt as the half angle atan((L/2)/(r − rise)): π/2 when
            // the rise equals r (a half circle), 30° in the example. With an offset, the psi from
            // CalcCurveParam is kept.
            if (s_offset == 0.0)
            {
                if (b_radius == rise)
                {
                    psi = System.Math.PI / 2.0;
                }
                else
                {
                    psi = System.Math.Atan(b_span / 2.0 / (b_radius - rise));
                }
            }

            // length = 2·psi·r is the arc length between the supports and s_angle = 2·psi is the
            // angle it subtends: 10.47 and π/3 for r = 10, span 10.
            length = 2.0 * psi * b_radius;
            s_angle = 2.0 * psi;
        }
        //
        //		"支点位置のセル桁高さを計算する"
        //
        /// <summary>
        /// 対象桁位置のセル桁の高さを計算する。
        /// </summary>
        /// <param name="secDepth">桁高</param>
        /// <param name="b_radius">曲率半径</param>
        /// <param name="s_offset">支間中央と支点の中心点距離</param>
        /// <param name="b_span">支間長</param>
        /// <param name="rise1">セル上縁のRise</param>
        /// <param name="spanw">水平断面中心から支間長</param>
        public static void CalcRise1(double secDepth, double b_radius, double s_offset, double b_span
                                     , ref double rise1, ref double spanw)
        {
            // Computes rise1, the rise of the section's outer edge at radius + depth/2, and spanw,
            // the span widened by the horizontal projection of half the depth at each support.
            double Gamma = 0,
                    Beta = 0,
                    psi = 0,
                    theta = 0,
                    revise_L = 0;

            CalcCurveParam(b_radius, s_offset, b_span, ref Gamma, ref Beta, ref psi, ref theta, ref revise_L);


            // Without an offset, Gamma takes theta, the support radius angle, so h1 =
            // (d/2)·cos(theta). For r = 10, span 10 and depth 2: h1 = 0.5, spanw = 11, and
            // calc_rise1 gives rise1 = 11·(1 − sin 60°) = 1.47.
            if (s_offset == 0.0)
            {
                Gamma = theta;  // Gamma は radius*bL*Cos(Gamma)/2 ax = 0 のところに利用
            }

            //Riseの算出
            double d = secDepth;
            calc_rise1(secDepth, revise_L, b_radius, Gamma, ref rise1);

            double alpha = System.Math.PI - 2.0 * Beta;
            double psi1 = System.Math.PI - Gamma - alpha;
            double h1 = d / 2.0 * System.Math.Cos(Gamma);
            // Only a positive offset replaces rise1. spanw and the height difference, each
            // adjusted by half-depth projections at the two supports, form the outer chord; the
            // rise is the outer radius minus the centre's distance to that chord. spanw starts
            // from the b_span the caller passed. A negative offset keeps the calc_rise1 value,
            // computed with the Gamma from CalcCurveParam, and uses the symmetric spanw.
            if (s_offset > 0.0)
            {
                double h2 = d / 2.0 * System.Math.Cos(psi1);
                double v1 = d / 2.0 * System.Math.Sin(Gamma);
                double v2 = d / 2.0 * System.Math.Sin(psi1);

                spanw = b_span + h1 + h2;
                double chordHeight = s_offset - v1 + v2;
                double chordSquared = spanw * spanw + chordHeight * chordHeight;

                double chord = System.Math.Sqrt(chordSquared);
                double centreToChord = b_radius + d / 2.0;
                centreToChord = System.Math.Sqrt(centreToChord * centreToChord - chord * chord / 4);

                double rise = (b_radius + d / 2.0);
                rise -= centreToChord;

                rise1 = rise;
            }
            else
            {
                spanw = b_span + 2.0 * h1;
            }
        }

        //
        //		半径方向座標を求める
        //
        private static void calc_rise1(double secDepth, double L, double r, double Gamma, ref double rise1)
        {
            // Applies the theta and rise formulas of CalcCurveParam and calc_rise to the outer
            // radius r + d/2, with the span widened by d·cos(Gamma). It never throws: when 1 −
            // ratio², rounded to three decimals, is 0 or below, theta is 0 and rise1 is the full
            // outer radius.
            double d = secDepth;
            double L1 = L + 2.0 * d / 2.0 * System.Math.Cos(Gamma);

            double outerRadius = r + d / 2.0;
            double halfSpanRatio = L1 / 2.0 / outerRadius;

            double theta;

            if (System.Math.Round(-halfSpanRatio * halfSpanRatio + 1.0, 3) <= 0)
            {
                theta = 0;
            }
            else
            {
                theta = System.Math.Atan(-halfSpanRatio / System.Math.Sqrt(-halfSpanRatio * halfSpanRatio + 1.0)) + 2.0 * System.Math.Atan(1.0);
            }
            rise1 = outerRadius * (1.0 - System.Math.Sin(theta));
        }

        /// <summary>
        /// iにおけるgetUSpecificParamで返された配列と対応する配列pramsをxに対してiにおけるパラメータA, B, Cを計算する
        /// </summary>
        /// <param name="xi">パラメータsの配列</param>
        /// <param name="x">パラメータ配列xに対するパラメータ</param>
        /// <returns>x以下で最大のパラメータを持つパラメータ配列の添字</returns>
        public static int i_atxPos(double[] xi, double x)
        {
            //	パラメータ値xを入れた時のセットすべき配列の値のセットすべきidxを返す.

            int i;

            // Finds the first interval [xi[i], xi[i+1]] containing x and returns the index of the
            // nearer end, the lower one on a tie. With xi = {0, 1, 2}, x = 1.6 gives 2 and x = 1.5
            // gives 1, and x = 1 is caught by the first interval and gives 1. Outside the range,
            // or with fewer than two entries, the result is −1. xi is assumed to ascend.
            for (i = 0; i < xi.Length - 1; i++)
            {
                if ((x >= xi[i]) && (x <= xi[i + 1]))
                {
                    int m;
                    if (x == xi[i])
                    {
                        m = i;
                    }
                    else if (x == xi[i + 1])
                    {
                        m = i + 1;
                    }
                    else
                    {
                        m = (xi[i + 1] - x) < (x - xi[i]) ? i + 1 : i;
                    }
                    return m;
                }
            }
            return -1;
        }
    }
}
