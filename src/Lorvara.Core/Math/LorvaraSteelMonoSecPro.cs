/*
 * Section properties of a steel plate girder: top and bottom flanges, a web of averaged thickness,
 * and two fillets of radius rt under the top flange and two of radius rb over the bottom one.
 * CalcParam sums the rectangles and fillets into the area, the centroid height above the bottom
 * face and two second moments. It then derives the warping and St. Venant torsion constants with
 * the helpers Rt and Alpha. Last come the shear-centre offset and the distances from the shear
 * centre to each flange's mid-thickness.
 */
using System;

namespace Lorvara.Core.Math
{
    /// <summary>
    /// 鋼鈑桁の橋軸直角断面の計算を行います．
    /// </summary>
    public class LorvaraSteelMonoSecPro
    {
        public static void CalcParam(double h//桁高
                                     , double tft, double tfb, double twt, double twb
                                     , double bt, double bb, double rt, double rb
                                     , double cellDepth  //セル桿断面高
                                     , out double A, out double zG, out double zs, out double Iz,
                                       out double Iy, out double Iw, out double It, out double Bz, out double esbf, out double estf)
        {
            //             bt      rt/2        rt
            // 0          ======....        
            //    tft
            // ===========  =...==
            //              twt  twt': Pwt
            //              ======
            //       rt        衝... 
            //          ::区画高割：Pc:
            //              衝..
            //
            //               ====
            //     tfb       twb
            // ------------  ==== 
            // ============
            //      bb = bf
            // h
            // A: 断面積 mm2
            // zG: 図心高さ mm
            // zs: せん断中心の図心からの距離　mm
            // Iy: 図心軸曲げモーメント mm4
            // Iz: 図心軸曲げモーメント mm4
            // Iw: 有効ねじり（反り）剛性　mm6
            // It: St. Venantのねじり剛性　mm4
            // Bz: 断面の主座標　mm

            double Ft = bt * tft;  //上縁の不沿
            double Iyft = bt * tft * tft * tft / 12.0;  //σb,top計算用断面2次モーメント
            double Izft = tft * bt * bt * bt / 12.0;  //上縁の橋軸直角面の断面二次モーメントa
            double Fb = bb * tfb;  //下縁の不沿　せん断中心の計算用
            double Iybot = bb * tfb * tfb * tfb / 12.0;  //下縁　σb計算用　断面2次モーメント
            double Izbot = tfb * bb * bb * bb / 12.0;  //下縁　橋軸直角面の断面二次モーメント
            double twave = (twt + twb) / 2.0;
            double hw = h - tft - tfb;  //腹板高
            // hw is the clear web height between the flanges and places the web's centroid. The
            // web's area Fw and its own moments use cw, which is shorter than hw by cellDepth.
            double cw = h - tft - tfb - cellDepth;  //コンクリート腹板高
            double Fw = cw * twave;
            double Iywave = twave * cw * cw * cw / 12.0;  //腹板のσb計算用　断面2次モーメント
            double Izwave = cw * twave * twave * twave / 12.0; //腹板　橋軸直角面の断面2次モーメント
            // Each fillet's area is (4 − π)·r²/4, the square r² minus a quarter circle. zf1 and
            // zf2 set its lever arm from the flange face, and with r = 0 every fillet term
            // vanishes.
            double Ff1 = (4.0 - System.Math.PI) * rt * rt / 4;
            double zf1 = 0.22336793894575213 * rt;
            double Iyf1 = 0.0075451156415966 * rt * rt * rt * rt;
            double Ff2 = (4.0 - System.Math.PI) * rb * rb / 4;
            double zf2 = 0.22336793894575213 * rb;
            double Iyf2 = 0.0075451156415966 * rb * rb * rb * rb;
            A = Ft + Fb + Fw + 2 * Ff1 + 2 * Ff2;
            // Moments are taken about the bottom face: the top flange acts at h − tft/2, the
            // bottom flange at tfb/2, the web at tfb + hw/2, and the fillets just inside each
            // flange.
            zG = (Ft * (h - tft / 2) + Fb * tfb / 2 + Fw * (tfb + hw / 2)
                   + 2 * Ff1 * (h - tft - zf1) + 2 * Ff2 * (tfb + zf2)) / A;
            double zft = h - tft / 2 - zG;  //上縁から板厚中心までの距離
            double zfb = tfb / 2 - zG;  //下縁から板厚中心までの距離
            double zfw = tfb + hw / 2 - zG;  //下縁から腹板厚中心までの距離
            double zf1f = h - tft - zf1 - zG;
            double zf2f = tfb + zf2 - zG;
            // Iy adds each part's own moment to its area times its squared distance from zG. Iz is
            // taken about the vertical axis through the web, with the fillets at twave/2 + zf from
            // it.
            Iy = Iyft + Iybot + Iywave + 2 * Iyf1 + 2 * Iyf2 + Ft * zft * zft + Fb * zfb * zfb + Fw * zfw * zfw
                 + 2 * Ff1 * zf1f * zf1f + 2 * Ff2 * zf2f * zf2f;
            Iz = Izft + Izbot + Izwave + 2 * Iyf1 + 2 * Iyf2 + 2 * Ff1 * (twave / 2 + zf1) * (twave / 2 + zf1) + 2 * Ff2 * (twave / 2 + zf2) * (twave / 2 + zf2);
            // Iw takes the top flange's lateral moment Izft, scales it by 1 − Izft/Iz, and
            // multiplies by the squared distance between the flange mid-planes.
            Iw = Izft * (1 - Izft / Iz) * (h - tft / 2 - tfb / 2) * (h - tft / 2 - tfb / 2);
            //It，Iw：上，下フランジに橋軸直角面の断面が板幅最大のものを用いる
            double Rfft = Rt(tft, bt);  //formula 13.6-117
            double Rfbt = Rt(tfb, bb);
            double Rwt = Rt(twave, h);
            double Rwft = Rt(System.Math.Min(twave, tft), System.Math.Max(twave, tft));
            double Rwbt = Rt(System.Math.Min(twave, tfb), System.Math.Max(twave, tfb));
            double Rfftf = Rt(System.Math.Min(twave + 0.4 * rt, tft + 0.4 * rt), System.Math.Max(twave + 0.4 * rt, tft + 0.4 * rt));  //14.1-59,R_Ftc'
            double Rfbtf = Rt(System.Math.Min(twave + 0.4 * rb, tfb + 0.4 * rb), System.Math.Max(twave + 0.4 * rb, tfb + 0.4 * rb));
            double af1 = Alpha(rt, twave, tft, bt);  //14.1-58
            double af2 = Alpha(rb, twave, tfb, bb);
            // It sums the rectangle constants of both flanges and the web and subtracts the
            // junction terms Rwft and Rwbt, each scaled by (twave/b)². It then adds the fillet
            // terms: Alpha times the difference between the thickened and the plain junction
            // values.
            It = Rfft + Rfbt + Rwt - Rwft * (twave / bt) * (twave / bt) - Rwbt * (twave / bb) * (twave / bb) + af1 * (Rfftf - Rwft) + af2 * (Rfbtf - Rwbt);
            zs = (Izft * zft + Izbot * zfb + Izwave * zfw + 2 * Iyf1 * zf1f + 2 * Iyf2 * zf2f) / Iz;
            Bz = (zft * (Izft + Ft * zft * zft + 3 * Iyft) + zfb * (Izbot + Fb * zfb * zfb + 3 * Iybot) + zfw * (Izwave + Fw * zfw * zfw + 3 * Iywave)
                  + 2 * zf1f * (4 * Iyf1 + Ff1 * zf1f * zf1f) + 2 * zf2f * (4 * Iyf2 + Ff2 * zf2f * zf2f)) / (2 * Iy) - zs;
            // esbf is the shear centre's height above the bottom flange's mid-plane; estf is the
            // remaining distance up to the top flange's mid-plane.
            esbf = zG + zs - tfb / 2;
            estf = h - tft / 2 - tfb / 2 - esbf;
        }

        /// <summary>
        /// Torsion constant of a rectangle e thick and b wide: b·e³/3 reduced by a factor that
        /// grows with e/b. e must be the smaller side, which is why the junction calls pass Min
        /// first. For e = 10 and b = 100 it is about 31,224.
        /// </summary>
        static double Rt(double e, double b)
        {
            return b * e * e * e * (1 - e * (0.633 - 0.055 * e * e * e / (b * b * b)) / b) / 3;
        }

        /// <summary>
        /// Returns 0 without a fillet, and 4 while 6·tw + tf fits within b. Otherwise it returns 8
        /// / (1 + (6·tw + tf)/b), which equals 4 at the boundary. With tw = 10 and tf = 20: b = 100
        /// gives 4 and b = 40 gives 8/3.
        /// </summary>
        static double Alpha(double r, double tw, double tf, double b)
        {
            double ret = 0;
            if (r != 0)
            {
                if (6.0 * tw + tf <= b)
                {
                    ret = 4.0;
                }
                else
                {
                    ret = 8.0 / (1 + (6.0 * tw + tf) / b);
                }
            }
            return ret;
        }
    }
}
