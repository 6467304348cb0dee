/*
 * Stores one partial safety factor per load source group, together with a limit state, a design
 * situation and a flag for taking the minimum dead load. Every instance draws a number from a
 * static counter shared by all combinations. Each setter raises a LorvaraCellBeamChangeEventArgs
 * only when its value differs. The OnChanged override reacts to the flag being switched on by
 * forcing the dead factor to 1. GetLoadSourceFactor maps a load source to its factor, and
 * HasSameFactors compares two combinations. CopyData writes the fields directly, so copying raises
 * no events.
 */
using System;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Load
{
    /// <summary>
    /// 载荷组合
    /// </summary>
    public class LorvaraLoadCombination : LorvaraObjectBase, ILorvaraLoadCombinationBase
    {
        /// <summary>
        /// These names become the Name of each change event. OnChanged compares against
        /// __LoadCombMinD to detect the UseMinDeadLoad change.
        /// </summary>
        public static readonly string __LoadCombNo = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.No);
        public static readonly string __LoadCombLimitState = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.LimitState);
        public static readonly string __LoadCombDesignSituation = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.DesignSituation);
        public static readonly string __LoadCombDF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialDeadFactor);
        public static readonly string __LoadCombLF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialLiveFactor);
        public static readonly string __LoadCombSDF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialSuperDeadFactor);
        public static readonly string __LoadCombNSNF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialNormalSnowFactor);
        public static readonly string __LoadCombESNF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialExceptionalSnowFactor);
        public static readonly string __LoadCombWUF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialWindUpFactor);
        public static readonly string __LoadCombWDF = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.SafetyPartialWindDownFactor);
        public static readonly string __LoadCombMinD = LorvaraReflectProUtil.GetProName<LorvaraLoadCombination>(s => s.UseMinDeadLoad);
        /// <summary>
        /// All factors start at 0.0, so a freshly constructed combination reports IsZero as true
        /// until a factor is set.
        /// </summary>
        private double m_SafetyPartialDeadFactor;
        private double m_SafetyPartialLiveFactor;
        private double m_SafetyPartialNormalSnowFactor;
        private double m_SafetyPartialExceptionalSnowFactor;
        private double m_SafetyPartialSuperDeadFactor;
        /// <summary>
        /// 风压力分项系数
        /// </summary>
        private double m_SafetyPartialWindDownFactor;
        /// <summary>
        /// 风吸力分项系数
        /// </summary>
        private double m_SafetyPartialWindUpFactor;
        /// <summary>
        /// 恒载分项系数取 min? 
        /// </summary>
        private bool m_UseMinDeadLoad;
        /// <summary>
        /// 极限状态
        /// </summary>
        private LorvaraLimitState m_LimitState;
        /// <summary>
        /// 设计状态
        /// </summary>
        private LorvaraDesignSituation m_DesignSituation;
        /// <summary>
        /// The constructor body always overwrites this initial -1, so callers never see it on a
        /// constructed object.
        /// </summary>
        private int m_No = -1;
        /// <summary>
        /// 荷载组合计数
        /// </summary>
        private static int m_Count;

        public LorvaraLoadCombination()
        {
            // Pre-increment then assign: the first combination created gets 1 and the second gets
            // 2. The counter only ever rises, so a number is not reused when a combination is
            // dropped.
            ++m_Count;
            m_No = m_Count;
            // The name starts as an empty string rather than null.
            Name = "";
        }
        public int No
        {
            get { return m_No; }
            set {
                // Assigning No does not move the static counter; later constructions continue from
                // where the counter stands.
                if (m_No != value)
                {
                    // The extra true argument is passed for every property of this class but not
                    // for the load and case classes, which use LorvaraChangeEventArgs.
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombNo, m_No, value, true);
                    m_No = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 是否为0
        /// </summary>
        public bool IsZero
        {
            get
            {
                // Uses exact equality on the seven factors only. UseMinDeadLoad, LimitState and
                // DesignSituation do not affect the result. For example, all factors at 0.0 with
                // UseMinDeadLoad true still counts as zero.
                if (m_SafetyPartialDeadFactor == 0.0 && m_SafetyPartialLiveFactor == 0.0 && m_SafetyPartialNormalSnowFactor == 0.0 && m_SafetyPartialExceptionalSnowFactor == 0.0 && m_SafetyPartialSuperDeadFactor == 0.0 && m_SafetyPartialWindDownFactor == 0.0 && m_SafetyPartialWindUpFactor == 0.0)
                    return true;
                else
                    return false;
            }
        }
        /// <summary>
        /// 极限状态
        /// </summary>
        public LorvaraLimitState LimitState
        {
            get { return m_LimitState; }
            set {
                if (m_LimitState != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombLimitState, m_LimitState, value, true);
                    m_LimitState = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 设计状态
        /// </summary>
        public LorvaraDesignSituation DesignSituation
        {
            get { return m_DesignSituation; }
            set {
                if (m_DesignSituation != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombDesignSituation, m_DesignSituation, value, true);
                    m_DesignSituation = value;
                    OnChanged(this, e);
                }                
            }
        }
        /// <summary>
        /// 恒载分项系数
        /// </summary>
        public double SafetyPartialDeadFactor
        {
            get { return m_SafetyPartialDeadFactor; }
            set {
                if (m_SafetyPartialDeadFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombDF, m_SafetyPartialDeadFactor, value, true);
                    m_SafetyPartialDeadFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 活荷载分项系数
        /// </summary>
        public double SafetyPartialLiveFactor
        {
            get { return m_SafetyPartialLiveFactor; }
            set {
                if (m_SafetyPartialLiveFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombLF, m_SafetyPartialLiveFactor, value, true);
                    m_SafetyPartialLiveFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 附加恒载分项系数
        /// </summary>
        public double SafetyPartialSuperDeadFactor
        {
            get { return m_SafetyPartialSuperDeadFactor; }
            set {
                if (m_SafetyPartialSuperDeadFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombSDF, m_SafetyPartialSuperDeadFactor, value, true);
                    m_SafetyPartialSuperDeadFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 一般积雪分项系数
        /// </summary>
        public double SafetyPartialNormalSnowFactor
        {
            get { return m_SafetyPartialNormalSnowFactor; }
            set {
                if (m_SafetyPartialNormalSnowFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombNSNF, m_SafetyPartialNormalSnowFactor, value, true);
                    m_SafetyPartialNormalSnowFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 偶然积雪分项系数
        /// </summary>
        public double SafetyPartialExceptionalSnowFactor
        {
            get { return m_SafetyPartialExceptionalSnowFactor; }
            set {
                if (m_SafetyPartialExceptionalSnowFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombESNF, m_SafetyPartialExceptionalSnowFactor, value, true);
                    m_SafetyPartialExceptionalSnowFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 风抗力分项系数
        /// </summary>
        public double SafetyPartialWindUpFactor
        {
            get { return m_SafetyPartialWindUpFactor; }
            set {
                if (m_SafetyPartialWindUpFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombWUF, m_SafetyPartialWindUpFactor, value, true);
                    m_SafetyPartialWindUpFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 风压分项系数
        /// </summary>
        public double SafetyPartialWindDownFactor
        {
            get { return m_SafetyPartialWindDownFactor; }
            set {
                if (m_SafetyPartialWindDownFactor != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombWDF, m_SafetyPartialWindDownFactor, value, true);
                    m_SafetyPartialWindDownFactor = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 恒载分项系数取最小
        /// </summary>
        public bool UseMinDeadLoad
        {
            get { return m_UseMinDeadLoad; }
            set {
                if (m_UseMinDeadLoad != value)
                {
                    var e = new LorvaraCellBeamChangeEventArgs(GetType(), __LoadCombMinD, m_UseMinDeadLoad, value, true);
                    m_UseMinDeadLoad = value;
                    OnChanged(this, e);
                }
            }
        }
        /// <summary>
        /// 依据载荷来源返回相应的荷载组合的分项系数
        /// </summary>
        /// <param name="source"></param>
        /// <returns></returns>
        public double GetLoadSourceFactor(LorvaraLoadSource source)
        {
            // Checks run in order and the first match wins, so a source that is a subtype of
            // several groups gets the earliest factor. Live and Construction both map to the live
            // factor. For example, Construction returns SafetyPartialLiveFactor.
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.Live) || source.IsEqualOrSubTypeOf(LorvaraLoadSource.Construction))
                return this.SafetyPartialLiveFactor;
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.Dead))
                return this.SafetyPartialDeadFactor;
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.NormalSnow))
                return this.SafetyPartialNormalSnowFactor;
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.ExceptionalSnow))
                return this.SafetyPartialExceptionalSnowFactor;
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.SuperImposedDead))
                return this.SafetyPartialSuperDeadFactor;
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.WindDown))
                return this.SafetyPartialWindDownFactor;
            if (source.IsEqualOrSubTypeOf(LorvaraLoadSource.WindUp))
                return this.SafetyPartialWindUpFactor;
            // Any source outside these seven groups, such as LorvaraLoadSource.Any unless it is a
            // subtype of one of them, throws NotSupportedException.
            throw new NotSupportedException();
        }
        public bool HasSameFactors(LorvaraLoadCombination obj)
        {
            // A null argument compares as unequal instead of throwing.
            if (obj == null)
                return false;
            // Compares the seven factors exactly, plus the flag, limit state and design situation.
            // No and Name are ignored, so two combinations with different numbers can still match.
            if (SafetyPartialDeadFactor == obj.SafetyPartialDeadFactor && SafetyPartialLiveFactor == obj.SafetyPartialLiveFactor && SafetyPartialNormalSnowFactor == obj.SafetyPartialNormalSnowFactor && SafetyPartialExceptionalSnowFactor == obj.SafetyPartialExceptionalSnowFactor && SafetyPartialSuperDeadFactor == obj.SafetyPartialSuperDeadFactor && SafetyPartialWindDownFactor == obj.SafetyPartialWindDownFactor && SafetyPartialWindUpFactor == obj.SafetyPartialWindUpFactor && UseMinDeadLoad == obj.UseMinDeadLoad && LimitState == obj.LimitState && DesignSituation == obj.DesignSituation)
                return true;
            else
                return false;
        }

        /// <summary>
        /// Every property setter of this class passes through here. When UseMinDeadLoad changes to
        /// true, the dead factor is set to 1 before the flag's own event reaches the base. For
        /// example, with a dead factor of 1.35, the base first sees the dead factor event (1.35 to
        /// 1) and then the flag event. Switching the flag back to false leaves the dead factor at
        /// 1. If the factor is already 1, its setter does nothing and no extra event is raised.
        /// </summary>
        protected override void OnChanged(object sender, LorvaraChangeEventArgs e)
        {
            if (e.Name == __LoadCombMinD && (bool)e.NewValue)
            { SafetyPartialDeadFactor = 1; }
            base.OnChanged(sender, e);
        }
        /// <summary>
        /// Fields are written directly so no change events fire and the UseMinDeadLoad rule is not
        /// re-applied. No is not copied, so the copy keeps its own newly drawn number.
        /// </summary>
        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, System.Collections.Generic.IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            // The base part is copied first. The cast throws InvalidCastException if NewObj is not
            // a LorvaraLoadCombination.
            base.CopyData(NewObj, mapDict);
            var newComb = (LorvaraLoadCombination)NewObj;
            // Plain field writes keep the copied state exactly as it is. A copy with
            // UseMinDeadLoad true keeps whatever dead factor the source had, because the OnChanged
            // rule is not run here.
            newComb.m_SafetyPartialDeadFactor = m_SafetyPartialDeadFactor;
            newComb.m_SafetyPartialLiveFactor = m_SafetyPartialLiveFactor;
            newComb.m_SafetyPartialSuperDeadFactor = m_SafetyPartialSuperDeadFactor;
            newComb.m_SafetyPartialNormalSnowFactor = m_SafetyPartialNormalSnowFactor;
            newComb.m_SafetyPartialExceptionalSnowFactor = m_SafetyPartialExceptionalSnowFactor;
            newComb.m_SafetyPartialWindUpFactor = m_SafetyPartialWindUpFactor;
            newComb.m_SafetyPartialWindDownFactor = m_SafetyPartialWindDownFactor;
            newComb.m_UseMinDeadLoad = m_UseMinDeadLoad;
            newComb.m_LimitState = m_LimitState;
            newComb.m_DesignSituation = m_DesignSituation;
            return newComb;
        }

    }
}
