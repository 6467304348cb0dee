/*
 * Models a concentrated load with a magnitude Value applied at a distance Location. Both
 * properties raise a change event only when their value differs. It overrides the base IsZero and
 * SetZero, which would otherwise throw, and bases them on Value alone. CreateInstance supplies the
 * blank object, and CopyData fills it with the base fields first and then the point fields.
 */
using System;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Load
{
    /// <summary>
    /// 点荷载
    /// </summary>
    public class LorvaraPointLoad : LorvaraLoadBase, ILorvaraPointLoad
    {
        /// <summary>
        /// 距离
        /// </summary>
        protected Double m_Location;

        /// <summary>
        /// 值
        /// </summary>
        protected Double m_Value;

        #region public Property
        public static readonly string __Location = LorvaraReflectProUtil.GetProName<LorvaraPointLoad>(s => s.Location);
        public static readonly string __Value = LorvaraReflectProUtil.GetProName<LorvaraPointLoad>(s => s.Value); 
        public double Value
        {
            get { return m_Value; }
            set
            {
                if(m_Value!=value)
                {
                    var e =new LorvaraChangeEventArgs(GetType(),__Value,m_Value,value);
                    m_Value = value;
                    OnChanged(this, e);
                }
            }
        }
        public double Location
        {
            get { return m_Location; }
            set {
                if(m_Location!=value)
                {
                    var e = new LorvaraChangeEventArgs(GetType(), __Location, m_Location, value);
                    m_Location = value;
                    OnChanged(this,e);
                }
            }
        }
        #endregion
        /// <summary>
        /// Only Value is tested, and with exact equality. A load of 0 at Location 2.5 counts as
        /// zero, while 1e-12 does not.
        /// </summary>
        public override bool IsZero()
        {
            if(Value==0)
            {
                return true;
            }
            return false;
        }
        public override void SetZero()
        {
            // Going through the setter raises a change event when Value was nonzero. Location is
            // left unchanged.
            Value = 0.0;
        }
        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraPointLoad();
        }
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj,
            System.Collections.Generic.IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            // The shared load fields are copied before Value and Location. Both are copied through
            // their setters, so each raises an event on the copy when it differs from the default
            // 0.
            base.CopyData(NewObj, mapDict);
            var target = (LorvaraPointLoad) NewObj;
            target.Value = Value;
            target.Location = Location;
            return target;
        }
    }
}
