/*
 * Models a line load that varies linearly between two end points, each given as a location and a
 * value. Each of the four values raises a change event only when it actually changes. Copies are
 * made through CreateInstance followed by CopyData. Extension methods sort any load into point,
 * distributed, uniform, or uniform over a whole span.
 */
using System;
using System.Collections.Generic;
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Utility;
using Lorvara.Core.Base;
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Load
{
    [Serializable]
    public class LorvaraDistributedLoad : LorvaraLoadBase, ILorvaraDistributedLoad
    {

        /// <summary>
        /// Raw storage behind the four properties. Writing these fields directly skips the change
        /// check and the change event.
        /// </summary>
        protected double m_Location1;
        protected double m_Location2;
        protected double m_Value1;
        protected double m_Value2;
        #region reflected names
        /// <summary>
        /// Property names are taken from expression lambdas rather than literals. The setters pass
        /// them as the changed-property name in the event args.
        /// </summary>
        public static readonly String __Location1 = LorvaraReflectProUtil.GetProName<LorvaraDistributedLoad>(o => o.Location1);
        public static readonly String __Value1 = LorvaraReflectProUtil.GetProName<LorvaraDistributedLoad>(o => o.Value1);
        public static readonly String __Location2 = LorvaraReflectProUtil.GetProName<LorvaraDistributedLoad>(o => o.Location2);
        public static readonly String __Value2 = LorvaraReflectProUtil.GetProName<LorvaraDistributedLoad>(o => o.Value2);
        #endregion
        #region property
        public double Value1
        {
            get
            {
                return this.m_Value1;
            }
            set
            {
                // Assigning an equal value does nothing and fires no event. The args are built
                // before the field is overwritten, so they carry the old value alongside the new
                // one.
                if (this.m_Value1 != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(this.GetType(), __Value1, this.m_Value1, value);
                    this.m_Value1 = value;
                    this.OnChanged(this, e);
                }
            }
        }

        public double Location1
        {
            get
            {
                return this.m_Location1;
            }
            set
            {
                if (this.m_Location1 != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(this.GetType(), __Location1, this.m_Location1, value);
                    this.m_Location1 = value;
                    this.OnChanged(this, e);
                }
            }
        }

        public double Value2
        {
            get
            {
                return this.m_Value2;
            }
            set
            {
                if (this.m_Value2 != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(this.GetType(), __Value2, this.m_Value2, value);
                    this.m_Value2 = value;
                    this.OnChanged(this, e);
                }
            }
        }

        public double Location2
        {
            get
            {
                return this.m_Location2;
            }
            set
            {
                if (this.m_Location2 != value)
                {
                    LorvaraChangeEventArgs e = new LorvaraChangeEventArgs(this.GetType(), __Location2, this.m_Location2, value);
                    this.m_Location2 = value;
                    this.OnChanged(this, e);
                }
            }
        }
        #endregion
        #region method
        /// <summary>
        /// Only the two end values are tested, and both must be exactly zero. The locations play no
        /// part, so a load at any position with both values 0 counts as zero.
        /// </summary>
        public override bool IsZero()
        {
            if (Value1 == 0 && Value2 == 0)
            {
                return true;
            }
            else
            {
                return false;
            }
        }
        /// <summary>
        /// Goes through the setters, so each end that was not already zero raises its own change
        /// event. The locations are left as they were.
        /// </summary>
        public override void SetZero()
        {
            Value1 = 0;
            Value2 = 0;
        }
        #endregion
        #region copy

        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraDistributedLoad();
        }

        /// <summary>
        /// Base data is copied first, then the four values through the setters. The fresh
        /// instance's fields start at 0, so events fire on the copy only for non-zero values.
        /// mapDict is only handed on to the base.
        /// </summary>
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            base.CopyData(NewObj, mapDict);
            LorvaraDistributedLoad newObjt = (LorvaraDistributedLoad)NewObj;
            newObjt.Value1 = this.Value1;
            newObjt.Location1 = this.Location1;
            newObjt.Value2 = this.Value2;
            newObjt.Location2 = this.Location2;
            return newObjt;
        }
        #endregion
    }

    #region extension
    public static class LorvaraLoadExtensions
    {
        /// <summary>
        /// Type tests only. A null load fails every `is` test, so all of these return false for
        /// null.
        /// </summary>
        public static bool IsPoint(this ILorvaraLoadBase load)
        {
            return load is LorvaraPointLoad;
        }
        public static bool IsDistributed(this ILorvaraLoadBase load)
        {
            return load is ILorvaraDistributedLoad;
        }
        public static bool IsUDL(this ILorvaraLoadBase load)
        {
            // Uniform means equal end values, whatever the locations, so a load with both values
            // at zero also counts.
            return load is ILorvaraDistributedLoad && ((ILorvaraDistributedLoad)load).Value1 == ((ILorvaraDistributedLoad)load).Value2;
        }

        public static bool IsFullUDL(this ILorvaraLoadBase load, Double span)
        {
            // The start must be exactly 0, but the end may be up to 0.5 from span. With span 6000,
            // an end at 5999.6 passes, while an end at 5999.4 or a start at 0.1 fails. A null load
            // stops at IsUDL and returns false.
            return load.IsUDL() && ((ILorvaraDistributedLoad)load).Location1 == 0 && Math.Abs(((ILorvaraDistributedLoad)load).Location2 - span) < 0.5;
        }



    }
    #endregion
}
