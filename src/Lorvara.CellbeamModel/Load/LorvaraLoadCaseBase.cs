using System;
using System.Collections.Generic;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
namespace Lorvara.CellbeamModel.ModelData.Load
{
    /// <summary>
    /// 工况基类
    /// </summary>
    public class LorvaraLoadCaseBase :LorvaraObjectBase, ILorvaraLoadCaseBase
    {
        #region public Property
        public static readonly string __IncludeInReporting = LorvaraReflectProUtil.GetProName<LorvaraLoadCaseBase>(s => s.IncludeInReporting);
        public static readonly string __LoadCombination = LorvaraReflectProUtil.GetProName<LorvaraLoadCaseBase>(u => u.LoadCombination); 
        /// <summary>
        /// 载荷组合
        /// </summary>
        public ILorvaraLoadCombinationBase LoadCombination
        {
            get { return m_LoadCombination; }
            set
            {
                // Compared by reference, so assigning a different combination with equal factors
                // still raises a change event.
                if (!ReferenceEquals(m_LoadCombination, value))
                {
                    var e = new LorvaraChangeEventArgs(GetType(), __LoadCombination, m_LoadCombination, value);
                    m_LoadCombination = value;
                    ConnectToChildChangeEvents();
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 载荷组合名称
        /// </summary>
        public string CombName
        {
            // Forwards to the current combination; a null LoadCombination makes both accessors
            // throw NullReferenceException.
            get { return LoadCombination.Name; }
            set { LoadCombination.Name = value; }
        }
        /// <summary>
        /// 载荷组合号
        /// </summary>
        public int CombNo
        {
            get { return LoadCombination.No; }
            set { LoadCombination.No = value; }
        }
        #endregion

        /// <summary>
        /// 获取载荷列表
        /// </summary>
        /// <returns></returns>
        public ILorvaraLoadBase[] GetLoads()
        {
            return m_Loads.ToArray();
        }

        /// <summary>
        /// 添加载荷
        /// </summary>
        /// <param name="load"></param>
        public void Addload(LorvaraLoadBase load)
        {
            m_Loads.Add(load);
        }


        /// <summary>
        /// 删除载荷
        /// </summary>
        /// <param name="load"></param>
         public void RemoveLoad(LorvaraLoadBase load)
         {
             m_Loads.Remove(load);
         }

        /// <summary>
        /// 是否包含指定载荷
        /// </summary>
        /// <param name="load"></param>
        /// <returns></returns>
         public bool Contains(LorvaraLoadBase load)
         {
             // The lookup is by the load's Id rather than by the object, and a null load throws
             // before the lookup.
             return m_Loads.Contains(load.Id);
         }

        /// <summary>
        /// Every case starts with its own combination created in the constructor, so CombName,
        /// CombNo and GetComb work on a new case without further setup.
        /// </summary>
        protected ILorvaraLoadCombinationBase m_LoadCombination; 
        private bool m_IncludeInReporting = true;

        public LorvaraLoadCaseBase()
        {
            // A new LorvaraLoadCombination advances the static combination counter, so each case
            // constructed also consumes a combination number.
            m_LoadCombination = new LorvaraLoadCombination();
            // Must run after m_LoadCombination is set so that the combination returned by
            // GetRelatedChilderen is hooked for change events.
            ConnectToChildChangeEvents();
        }

        /// <summary>
        /// 是否在报告书中显示
        /// </summary>
        public bool IncludeInReporting
        {
            get { return m_IncludeInReporting; }
            set
            {
                if (m_IncludeInReporting != value)
                {
                    var e = new LorvaraChangeEventArgs(GetType(), __IncludeInReporting, m_IncludeInReporting, value);
                    m_IncludeInReporting = value;
                    OnChanged(this, e);
                }
            }
        }

        /// <summary>
        /// 设置载荷组合的设计状况和极限状态
        /// </summary>
        /// <param name="designSituation"></param>
        /// <param name="limitState"></param>
        /// <returns></returns>
        public bool SetType(LorvaraDesignSituation designSituation, LorvaraLimitState limitState)
        {
            // The cast in GetComb throws InvalidCastException if LoadCombination was set to
            // another ILorvaraLoadCombinationBase implementation.
            GetComb().DesignSituation = designSituation;
            GetComb().LimitState = limitState;
            return true;
        }

        public LorvaraLoadCombination GetComb()
        {
            return (LorvaraLoadCombination) m_LoadCombination;
        }

        /// <summary>
        /// Children listed here are the ones whose change events are connected. The
        /// LoadCombination setter reconnects them, so a replaced combination is connected too.
        /// </summary>
        protected override System.Collections.Generic.List<ILorvaraObjectBase> GetRelatedChilderen()
        {
            return new List<ILorvaraObjectBase>() { m_LoadCombination, m_Loads, };
        }

        protected LorvaraObjCollectionBase<LorvaraLoadBase> m_Loads = new LorvaraObjCollectionBase<LorvaraLoadBase>();
    }
}
