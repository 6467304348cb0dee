/*
 * Defines a single check's unity factor record and a list of them with maximum queries. A shared
 * NullFactor instance stands for "no factor". Callers test for it by reference and use Copy before
 * changing fields, so the shared object stays as built. The list appends every factor as
 * Available. Its scans use >= so the last of equal maxima wins, and they return Null when nothing
 * matches.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lorvara.Core.Enums;
using Lorvara.Core.Math;
using Lorvara.Core.Utility;

namespace Lorvara.CommonData.Output
{
    public class LorvaraCellEngineCheckUnityFactor
    {
        /// <summary>
        /// This single instance is shared, so any change to its fields is seen by every holder.
        /// </summary>
        public static readonly NullFactor Null = new NullFactor();

        /// <summary>
        /// Indices and Value start at -1. CheckIndex, CheckCollectionName, DesignSituation,
        /// LimitState and Status keep their type defaults.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor()
        {
            SecIndex = -1;
            OtherSecIndex = -1;
            UnitIndex = -1;
            CheckCollectionIndex = -1;
            LoadCombinationIndex = -1;
            Value = -1;
            FailureMode = LorvaraCellBeamFailureType.Unknown;
        }

        /// <summary>
        /// The checkCollectionType argument fills DesignSituation, and status is stored as given.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor(int secIndex, int otherSecIndex, int unitIndex,
            int checkIndex,
            int checkCollectionIndex, int loadCombinationIndex,
            double value, LorvaraCellBeamFailureType type,
            string checkCollectionName, LorvaraDesignSituation checkCollectionType,
            LorvaraLimitState limitState, LorvaraCellBeamOutputValueStatus status)
        {
            SecIndex = secIndex;
            OtherSecIndex = otherSecIndex;
            UnitIndex = unitIndex;
            CheckCollectionIndex = checkCollectionIndex;
            LoadCombinationIndex = loadCombinationIndex;
            CheckIndex = checkIndex;
            Value = value;
            FailureMode = type;
            CheckCollectionName = checkCollectionName;
            DesignSituation = checkCollectionType;
            LimitState = limitState;
            Status = status;
        }

        public int CheckCollectionIndex { get; set; }
        public int LoadCombinationIndex { get; set; }
        public string CheckCollectionName { get; set; }
        public int CheckIndex { get; set; }
        public int SecIndex { get; set; }
        public int OtherSecIndex { get; set; }
        public int UnitIndex { get; set; }
        public double Value { get; set; }
        public LorvaraCellBeamFailureType FailureMode { get; set; }
        public bool NotApplicable => Status == LorvaraCellBeamOutputValueStatus.NotApplicable;
        public bool NotAvailable => Status == LorvaraCellBeamOutputValueStatus.NotAvailable;
        public LorvaraDesignSituation DesignSituation { get; set; }
        public LorvaraLimitState LimitState { get; set; }
        public LorvaraCellBeamOutputValueStatus Status { get; set; }

        /// <summary>
        /// Copies every settable property. A property added to the class must be added here too, or
        /// Copy will drop it.
        /// </summary>
        public void Assign(LorvaraCellEngineCheckUnityFactor from)
        {
            Value = from.Value;
            SecIndex = from.SecIndex;
            OtherSecIndex = from.OtherSecIndex;
            UnitIndex = from.UnitIndex;
            CheckIndex = from.CheckIndex;
            CheckCollectionIndex = from.CheckCollectionIndex;
            LoadCombinationIndex = from.LoadCombinationIndex;
            FailureMode = from.FailureMode;
            CheckCollectionName = from.CheckCollectionName;
            DesignSituation = from.DesignSituation;
            LimitState = from.LimitState;
            Status = from.Status;
        }

        /// <summary>
        /// Returns a plain LorvaraCellEngineCheckUnityFactor even when called on Null, so the copy
        /// is no longer equal to Null by reference.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor Copy()
        {
            var result = new LorvaraCellEngineCheckUnityFactor();
            result.Assign(this);
            return result;
        }

        /// <summary>
        /// A factor passes when its converted value is at or below the limit, so a value exactly at
        /// the limit passes.
        /// </summary>
        public bool Passed => LorvaraCellBeamMath.UnityFactor(Value) > LorvaraConstants.UNITYFACTORLIMIT ? false : true;

        /// <summary>
        /// Status is checked first, and NotApplicable wins over NotAvailable. Only round 1 or 2 is
        /// supported; any other value throws, even for an available factor. A converted 0.876 with
        /// round 2 gives "0.88". string.Format uses the current culture, so the decimal separator
        /// can vary.
        /// </summary>
        public string FormatAsString(int round=2)
        {
            if (NotApplicable)
            {
                return "N/A";
            }

            if (NotAvailable)
            {
                return "-";
            }
            else
            {
                if (round == 1)
                    return string.Format("{0:0.0}", LorvaraCellBeamMath.UnityFactor(Value));
                else if (round == 2)
                    return string.Format("{0:0.00}", LorvaraCellBeamMath.UnityFactor(Value));

                throw new NotSupportedException();
            }

        }

        /// <summary>
        /// Sets nine values. CheckIndex, CheckCollectionIndex and CheckCollectionName keep what
        /// they held. The parameter order differs from the constructor's.
        /// </summary>
        public void SetData(double value, int loadCombinationIndex, int secIndex,
            int otherSecIndex, int unitIndex, LorvaraCellBeamOutputValueStatus status, 
            LorvaraDesignSituation situation, LorvaraLimitState state, LorvaraCellBeamFailureType failureMode)
        {
            Value = value;
            DesignSituation = situation;
            LimitState = state;
            FailureMode = failureMode;
            LoadCombinationIndex = loadCombinationIndex;
            SecIndex = secIndex;
            OtherSecIndex = otherSecIndex;
            UnitIndex = unitIndex;
            Status = status;
        }

        /// <summary>
        /// Differs from a default factor in two ways: Value is 0 rather than -1, and Status is set
        /// to Unknown. Copy turns it into a plain factor.
        /// </summary>
        public class NullFactor : LorvaraCellEngineCheckUnityFactor
        {
            public NullFactor()
            {
                SecIndex = -1;
                OtherSecIndex = -1;
                UnitIndex = -1;
                CheckCollectionIndex = -1;
                LoadCombinationIndex = -1;
                Value = 0;
                FailureMode = LorvaraCellBeamFailureType.Unknown;
                Status = LorvaraCellBeamOutputValueStatus.Unknown;
            }
        }
    }

    public class LorvaraCellEngineUnityFactorsInfo
    {
        private readonly List<LorvaraCellEngineCheckUnityFactor> m_CheckUnityFactors =
            new List<LorvaraCellEngineCheckUnityFactor>();

        public int Count => m_CheckUnityFactors.Count;
        /// <summary>
        /// The scans below read through this virtual indexer, so a subclass override changes what
        /// they see.
        /// </summary>
        public virtual LorvaraCellEngineCheckUnityFactor this[int index]
        {
            get { return m_CheckUnityFactors[index]; }
            set { m_CheckUnityFactors[index] = value; }
        }

        public void Reset()
        {
            m_CheckUnityFactors.Clear();
        }

        /// <summary>
        /// Always appends, never replaces, and marks the entry Available. checkCaseIndex is stored
        /// as CheckCollectionIndex.
        /// </summary>
        public void UpdateUnityFactors(int secIndex,int otherSecIndex, int unitIndex, int checkIndex, 
            int checkCaseIndex, int loadCombinationIndex,
            double value, LorvaraCellBeamFailureType type, 
            string checkCollectionName, LorvaraDesignSituation checkCollectionType,
            LorvaraLimitState limitState)
        {
            var uf = new LorvaraCellEngineCheckUnityFactor(secIndex,otherSecIndex, unitIndex, checkIndex, 
                checkCaseIndex, loadCombinationIndex, value, type, 
                checkCollectionName, checkCollectionType, limitState,
                LorvaraCellBeamOutputValueStatus.Available);
            m_CheckUnityFactors.Add(uf);
        }

        /// <summary>
        /// An empty list makes MaxUnityFactor return Null, so the test runs on Null's Value of 0.
        /// </summary>
        public bool Passed()
        {
            if (LorvaraCellBeamMath.UnityFactor(MaxUnityFactor.Value) <= LorvaraConstants.UNITYFACTORLIMIT)
                return true;

            return false;
        }

        /// <summary>
        /// Linear scan over entries that match all three keys. The first match seeds the result,
        /// and &gt;= lets a later equal value replace it. For values 0.7, 0.9, 0.9 the last entry
        /// wins. Returns the stored object, or the shared Null when nothing matches.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor GetMaxFactor(LorvaraCellBeamFailureType type, 
            LorvaraDesignSituation stage,
            LorvaraLimitState state)
        {
            LorvaraCellEngineCheckUnityFactor maxUf = LorvaraCellEngineCheckUnityFactor.Null;
            for (var i = 0; i < Count; i++)
            {
                if (this[i].FailureMode != type || this[i].DesignSituation != stage || this[i].LimitState!=state) continue;
                
                if (maxUf == LorvaraCellEngineCheckUnityFactor.Null)
                {
                    maxUf = this[i];
                }

                // After the filter above, the key tests here always hold; only the value
                // comparison decides.
                if (this[i].DesignSituation == stage && this[i].LimitState == state && this[i].Value >= maxUf.Value &&
                    this[i].FailureMode == type)
                {
                    maxUf = this[i];
                }
            }

            return maxUf;
        }

        /// <summary>
        /// Same scan but across all failure modes, giving the governing factor for one situation
        /// and limit state.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor GetMaxFactor(
                                                          LorvaraDesignSituation stage,
                                                          LorvaraLimitState state)
        {
            LorvaraCellEngineCheckUnityFactor maxUf = LorvaraCellEngineCheckUnityFactor.Null;
            for (var i = 0; i < Count; i++)
            {
                if (this[i].DesignSituation != stage || this[i].LimitState != state) continue;

                if (maxUf == LorvaraCellEngineCheckUnityFactor.Null)
                {
                    maxUf = this[i];
                }

                if (this[i].DesignSituation == stage && this[i].LimitState == state && this[i].Value >= maxUf.Value)
                {
                    maxUf = this[i];
                }
            }

            return maxUf;
        }

        /// <summary>
        /// Scans every entry whatever its keys or status, with the same last-of-equals rule.
        /// Returns Null on an empty list.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor MaxUnityFactor
        {
            get
            {
                LorvaraCellEngineCheckUnityFactor maxUf = LorvaraCellEngineCheckUnityFactor.Null;
                for (var i = 0; i < Count; i++)
                {
                    if (maxUf == LorvaraCellEngineCheckUnityFactor.Null)
                    {
                        maxUf = this[i];
                    }

                    if (this[i].Value >= maxUf.Value)
                    {
                        maxUf = this[i];
                    }
                }

                return maxUf;
            }
        }
    }
}
