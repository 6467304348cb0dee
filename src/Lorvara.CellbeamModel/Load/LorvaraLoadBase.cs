/*
 * Holds the state shared by every load: direction, type, source, an eccentricity value, the
 * combination settings and a partial factor. LoadSource and LoadType raise a change event carrying
 * the old and new value, and only when the value actually changes. The other properties are plain
 * storage. IsZero and SetZero throw unless a subclass overrides them, as the point load does.
 * CopyData fills an already created instance by going through the setters, so the copy raises its
 * own change events for LoadType and LoadSource.
 */
using System;
using Lorvara.BeamDataTemplates;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Load
{
    /// <summary>
    /// 载荷基类
    /// </summary>
    public class LorvaraLoadBase:LorvaraObjectBase, ILorvaraLoadBase
    {
        /// <summary>
        /// 载荷方向
        /// </summary>
        protected LorvaraLoadDirection m_LoadDirection = LorvaraLoadDirection.XYZ;
        /// <summary>
        /// 载荷类型
        /// </summary>
        protected LorvaraLoadType m_LoadType = LorvaraLoadType.Uniform;
        /// <summary>
        /// 载荷来源
        /// </summary>
        protected LorvaraLoadSource m_LoadSource = LorvaraLoadSource.Any;
       
        /// <summary>
        /// 偏心值  压杆专用
        /// </summary>
        protected double m_Eccentricity;


        #region public Property
        /// <summary>
        /// Property names are resolved once from the lambdas and used as the Name in change event
        /// arguments, so handlers can tell which property changed.
        /// </summary>
        public static readonly string __LoadSource = LorvaraReflectProUtil.GetProName<LorvaraLoadBase>(s => s.LoadSource);
        public static readonly string __LoadType = LorvaraReflectProUtil.GetProName<LorvaraLoadBase>(s => s.LoadType);
       

        /// <summary>
        /// 载荷方向
        /// </summary>
        public LorvaraLoadDirection LoadDirection
        {
            // Unlike LoadSource and LoadType, direction changes raise no change event.
            get { return m_LoadDirection; }
            set { m_LoadDirection = value; }
        }
        /// <summary>
        /// 载荷来源
        /// </summary>
        public LorvaraLoadSource LoadSource
        {
            get { return m_LoadSource; }
            set
            {
                if(m_LoadSource!=value)
                {
                    // The arguments are built before the field is written so they capture the old
                    // value. The field is assigned before OnChanged runs, so handlers already read
                    // the new value.
                    var e =new LorvaraChangeEventArgs(GetType(),__LoadSource,m_LoadSource,value);
                    m_LoadSource = value;
                    OnChanged(this,e);
                }
            }
        }        
        /// <summary>
        /// 载荷类型
        /// </summary>
        public LorvaraLoadType LoadType
        {
            get { return m_LoadType; }
            set
            {
                if (m_LoadType != value)
                {
                    var e = new LorvaraChangeEventArgs(GetType(), __LoadType, m_LoadType, value);
                    m_LoadType = value;
                    OnChanged(this,e);
                }
            }
        }
        /// <summary>
        /// 载荷组合的设计状况
        /// </summary>
        public LorvaraDesignSituation DesignSituation { get; set; }
        /// <summary>
        /// 载荷组合的极限状态
        /// </summary>
        public LorvaraLimitState LimitState { get; set; }
        /// <summary>
        /// 载荷组合的荷载工况
        /// </summary>
        public LorvaraCellBeamLoadingSituation LoadingSituation { get; set; }
        /// <summary>
        /// 载荷的分项系数
        /// </summary>
        public double PFactor { get; set; }

        #endregion 

       /// <summary>
       /// The base has no notion of a zero load and throws NotSupportedException; callers must only
       /// use this on subclasses that override it.
       /// </summary>
       public virtual bool IsZero()
       {
           throw new NotSupportedException();
       }

       public virtual void SetZero()
       {
           throw new NotSupportedException();
       }


        /// <summary>
        /// Copies type, source, direction, Tag, DesignSituation, LimitState, LoadingSituation and
        /// PFactor. The eccentricity is not copied and keeps its default on the new object.
        /// </summary>
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, System.Collections.Generic.IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            // The base part is copied first. The cast then throws InvalidCastException if NewObj
            // is not a LorvaraLoadBase.
            base.CopyData(NewObj, mapDict);
            var newLoadBase = (LorvaraLoadBase)NewObj;
            // Because this goes through the setter, a copied type that differs from the default
            // Uniform raises a change event on the new object.
            newLoadBase.LoadType = LoadType;
            newLoadBase.LoadSource = LoadSource;
            newLoadBase.LoadDirection = LoadDirection;
            newLoadBase.Tag = Tag;
            newLoadBase.DesignSituation = DesignSituation;
            newLoadBase.LimitState = LimitState;
            newLoadBase.LoadingSituation = LoadingSituation;
            newLoadBase.PFactor = PFactor;
            return newLoadBase;
        }
    }
}
