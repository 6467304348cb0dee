/*
 * Holds paired engineering values. LorvaraDoubleEngParam keeps an original and a modified double,
 * and its getters throw until each one has been assigned. LorvaraDoubleEngTeeParam is a
 * data-contract pair of Top and Bot doubles with a Sum, and its extension methods split an array
 * of them into separate Top and Bot arrays. LorvaraDoubleEngTeeParamEx pairs two
 * LorvaraDoubleEngParam values for Top and Bot and zeroes both when built, so their getters can be
 * read at once.
 */
using System;
using System.Xml.Serialization;
using System.Runtime.Serialization;

namespace Lorvara.CommonData.EngVariableTypes
{
    public class LorvaraDoubleEngParam
    {
        /// <summary>
        /// Nullable backing fields stand for "not yet assigned": until a setter, SetZero, Reset or
        /// Update runs, reading Original or Modified throws NullReferenceException rather than
        /// returning 0.
        /// </summary>
        private double? m_Original;
        private double? m_Modified;

        public double Original
        {
            get
            {
                if (m_Original.HasValue == false) throw new NullReferenceException();
                return m_Original.Value;
            }
            set { m_Original = value; }
        }

        public double Modified
        {
            get
            {
                if (m_Modified.HasValue == false) throw new NullReferenceException();
                return m_Modified.Value;
            }
            set { m_Modified = value; }
        }

        public void SetZero()
        {
            Original = 0;
            Modified = 0;
        }

        /// <summary>
        /// Reads param through its getters, so this throws if param has either value unassigned.
        /// Original is written before param.Modified is read, so a throw on Modified leaves this
        /// instance's Original already changed.
        /// </summary>
        public void Update(LorvaraDoubleEngParam param)
        {
            Original = param.Original;
            Modified = param.Modified;
        }

        /// <summary>
        /// Writes the backing fields directly. For example, Reset(5) makes both Original and
        /// Modified return 5.
        /// </summary>
        public void Reset(double value)
        {
            m_Original = value;
            m_Modified = value;
        }
    }


    /// <summary>
    /// Only Top and Bot are data members. Sum adds them, so Top 2.5 and Bot 1.5 give 4.0.
    /// </summary>
    [DataContract(Namespace = "")]
    public class LorvaraDoubleEngTeeParam
    {
        [DataMember]
        public double Top { get; set; }

        [DataMember]
        public double Bot { get; set; }

        public LorvaraDoubleEngTeeParam(double t, double b)
        {
            Top = t;
            Bot = b;
        }

        /// <summary>
        /// Leaves Top and Bot at their default of 0.
        /// </summary>
        public LorvaraDoubleEngTeeParam()
        {
        }

        public void Set(double t, double b)
        {
            Top = t;
            Bot = b;
        }

        public double Sum()
        {
            return Top + Bot;
        }
    }

    public static class LorvaraDoubleEngTeeParamExtMethod
    {
        /// <summary>
        /// Returns a new array of the same length and order as ar. An empty input gives an empty
        /// result, and a null element throws.
        /// </summary>
        public static double[] Tops(this LorvaraDoubleEngTeeParam[] ar)
        {
            double[] r = new double[ar.Length];
            for (int i = 0; i < r.Length; i++)
            {
                r[i] = ar[i].Top;
            }
            return r;
        }

        public static double[] Bots(this LorvaraDoubleEngTeeParam[] ar)
        {
            double[] r = new double[ar.Length];
            for (int i = 0; i < r.Length; i++)
            {
                r[i] = ar[i].Bot;
            }
            return r;
        }
    }

    public class LorvaraDoubleEngTeeParamEx
    {
        public LorvaraDoubleEngParam Top = new LorvaraDoubleEngParam();
        public LorvaraDoubleEngParam Bot = new LorvaraDoubleEngParam();

        public LorvaraDoubleEngTeeParamEx()
        {
            Top.SetZero();
            Bot.SetZero();
        }

        /// <summary>
        /// Each slot gets its own instance, so changing one section never affects another. secNum 0
        /// gives an empty array, and a negative secNum throws OverflowException.
        /// </summary>
        public static LorvaraDoubleEngTeeParamEx[] CreateArray(int secNum)
        {
            LorvaraDoubleEngTeeParamEx[] r = new LorvaraDoubleEngTeeParamEx[secNum];
            for (int i = 0; i < r.Length; i++)
            {
                r[i] = new LorvaraDoubleEngTeeParamEx();
                r[i].Top.SetZero();
                r[i].Bot.SetZero();
            }

            return r;
        }
    }
}
