/*
 * Gathers the outcome of a cell-beam model analysis: normal and fire unity factor lists, per-check
 * status entries, check collection output, fire summaries and automation data. The
 * governing-factor properties and GetMaxFactor compute a result on first read and cache it, either
 * in private fields or in m_MaxFactors. Later reads return the cached object and do not rescan.
 * Statuses and the unity factor lists must therefore be filled before the first read. Clear
 * empties the caches so the next read recomputes, but it leaves UnityFactors and FireUnityFactors
 * untouched.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Math;
using Lorvara.Core.Output;

namespace Lorvara.CommonData.Output
{
    public class LorvaraCellBeamModelAnalysisResults : LorvaraObjectBase, ICellBeamModelResults
    {
        /// <summary>
        /// Starts empty and changes only when UpdateVersion or a caller sets it.
        /// </summary>
        public string CellBeamVersionUsedForAnalysis { get; set; } = string.Empty;

        /// <summary>
        /// These caches stay null until their property is first read. A null value forces a
        /// recompute, which is how Clear and a null assignment invalidate them.
        /// </summary>
        private LorvaraCellEngineCheckUnityFactor _maxUfUlsNormal;
        private LorvaraCellEngineCheckUnityFactor _maxUfUlsConstruction;
        private LorvaraCellEngineCheckUnityFactor _maxUfSLSNormal;
        private LorvaraCellEngineCheckUnityFactor _minConShearUfUlsNormal;
        /// <summary>
        /// Holds every result GetMaxFactor has built, including status-only copies of Null. Entries
        /// are looked up by failure mode, limit state and design situation.
        /// </summary>
        private readonly List<LorvaraCellEngineCheckUnityFactor> m_MaxFactors =
            new List<LorvaraCellEngineCheckUnityFactor>();

        /// <summary>
        /// Every collection and the automation data start non-null, so the getters and Clear
        /// dereference them without checks.
        /// </summary>
        public LorvaraCellBeamModelAnalysisResults()
        {
            AutomationData = new LorvaraCellEngineAutomationData();
            CheckCollectionOutputList = new List<LorvaraCheckCollectionOutputBag>();
            Statuses = new List<CheckStatus>();
            FireSummary = new List<LorvaraCellBeamFireSummary>();
            UnityFactors = new LorvaraCellEngineUnityFactorsInfo();
            FireUnityFactors = new LorvaraCellEngineUnityFactorsInfo();
        }

        public LorvaraCellEngineUnityFactorsInfo UnityFactors { get; set; }
        public LorvaraCellEngineUnityFactorsInfo FireUnityFactors { get; set; }
        public List<LorvaraCheckCollectionOutputBag> CheckCollectionOutputList { get; set; }
        public List<LorvaraCellBeamFireSummary> FireSummary { get; set; }
        public List<CheckStatus> Statuses { get; set; }
        /// <summary>
        /// On first read, takes the largest factor over all failure modes for Normal/Ultimate. When
        /// none matches, the shared Null comes back and is swapped for a copy marked NotApplicable.
        /// That copy has Value 0 and FailureMode Unknown, so the shared instance is never altered.
        /// The setter replaces the cache.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor MaxUF_ULS_Normal { get {
                if (_maxUfUlsNormal != null) return _maxUfUlsNormal;

                _maxUfUlsNormal = UnityFactors.GetMaxFactor(LorvaraDesignSituation.Normal,
                    LorvaraLimitState.Ultimate);
                // The class defines no == operator, so this is a reference test against the one
                // shared Null instance.
                if (_maxUfUlsNormal == LorvaraCellEngineCheckUnityFactor.Null)
                {
                    _maxUfUlsNormal = LorvaraCellEngineCheckUnityFactor.Null.Copy();
                    _maxUfUlsNormal.Status = LorvaraCellBeamOutputValueStatus.NotApplicable;
                    _maxUfUlsNormal.LimitState = LorvaraLimitState.Ultimate;
                    _maxUfUlsNormal.DesignSituation = LorvaraDesignSituation.Normal;
                }

                return _maxUfUlsNormal;
            } set { _maxUfUlsNormal = value; } }
        /// <summary>
        /// Same lazy scheme as MaxUF_ULS_Normal, for Construction/Ultimate.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor MaxUF_ULS_Construction { get {
                if (_maxUfUlsConstruction != null) return _maxUfUlsConstruction;

                _maxUfUlsConstruction = UnityFactors.GetMaxFactor(LorvaraDesignSituation.Construction,
                                                                  LorvaraLimitState.Ultimate);
                if (_maxUfUlsConstruction == LorvaraCellEngineCheckUnityFactor.Null)
                {
                    _maxUfUlsConstruction = LorvaraCellEngineCheckUnityFactor.Null.Copy();
                    _maxUfUlsConstruction.Status = LorvaraCellBeamOutputValueStatus.NotApplicable;
                    _maxUfUlsConstruction.LimitState = LorvaraLimitState.Ultimate;
                    _maxUfUlsConstruction.DesignSituation = LorvaraDesignSituation.Construction;
                }

                return _maxUfUlsConstruction;
            } set { _maxUfUlsConstruction = value; } }

        /// <summary>
        /// Same lazy scheme, for Normal/Serviceability.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor MaxUF_SLS_Normal { get {
                if (_maxUfSLSNormal != null) return _maxUfSLSNormal;

                _maxUfSLSNormal = UnityFactors.GetMaxFactor(LorvaraDesignSituation.Normal,
                    LorvaraLimitState.Serviceability);
                if (_maxUfSLSNormal == LorvaraCellEngineCheckUnityFactor.Null)
                {
                    _maxUfSLSNormal = LorvaraCellEngineCheckUnityFactor.Null.Copy();
                    _maxUfSLSNormal.Status = LorvaraCellBeamOutputValueStatus.NotApplicable;
                    _maxUfSLSNormal.LimitState = LorvaraLimitState.Serviceability;
                    _maxUfSLSNormal.DesignSituation = LorvaraDesignSituation.Normal;
                }

                return _maxUfSLSNormal;
            } set { _maxUfSLSNormal = value; } }

        /// <summary>
        /// The smallest concrete shear factor is taken only when its status entry is Available.
        /// Otherwise the result is a Null copy that carries that status. If GetMinFactor finds no
        /// matching factor it returns null, so the cache stays empty and the next read searches
        /// again.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor MinUF_ConcreteShear_ULS_Normal { get {
                if (_minConShearUfUlsNormal != null) return _minConShearUfUlsNormal;

                // With no ConShear ULS Normal entry in Statuses, the status is Unknown, as on Null.
                var checkStatus = Statuses.FirstOrDefault(x =>
                    x.FailureType == LorvaraCellBeamFailureType.ConcreteShear &&
                    x.LimitState == LorvaraLimitState.Ultimate &&
                    x.DesignSituation == LorvaraDesignSituation.Normal);
                // A missing entry makes checkStatus null, so the comparison is false and the else
                // branch runs.
                if (checkStatus?.Status == LorvaraCellBeamOutputValueStatus.Available)
                {
                    _minConShearUfUlsNormal = GetMinFactor(LorvaraCellBeamFailureType.ConcreteShear,
                                                           LorvaraDesignSituation.Normal);
                }
                else
                {
                    _minConShearUfUlsNormal = LorvaraCellEngineCheckUnityFactor.Null.Copy();
                    // For example, an entry marked NotAvailable gives a NotAvailable result. No
                    // entry at all gives Unknown.
                    _minConShearUfUlsNormal.Status = checkStatus?.Status ?? LorvaraCellBeamOutputValueStatus.Unknown;
                    _minConShearUfUlsNormal.FailureMode = LorvaraCellBeamFailureType.ConcreteShear;
                    _minConShearUfUlsNormal.LimitState = LorvaraLimitState.Ultimate;
                    _minConShearUfUlsNormal.DesignSituation = LorvaraDesignSituation.Normal;
                }

                return _minConShearUfUlsNormal;
            } set { _minConShearUfUlsNormal = value; } }

        public LorvaraCellBeamSingleBeamModelType ModelBeamType { get; set; }
        public LorvaraCellEngineAutomationData AutomationData { get; set; }

        /// <summary>
        /// One entry records whether results exist for a design situation, limit state and failure
        /// type. The constructor does not set Status, so it holds the enum default until it is
        /// assigned.
        /// </summary>
        public class CheckStatus
        {
            public LorvaraDesignSituation DesignSituation;
            public LorvaraCellBeamFailureType FailureType;
            public LorvaraLimitState LimitState;
            public LorvaraCellBeamOutputValueStatus Status;

            public CheckStatus(LorvaraDesignSituation stage, LorvaraLimitState state, LorvaraCellBeamFailureType type)
            {
                DesignSituation = stage;
                LimitState = state;
                FailureType = type;
            }
        }

        /// <summary>
        /// Appends without checking for duplicates.
        /// </summary>
        public void AddCheckCollectionOutput(LorvaraCheckCollectionOutputBag output)
        {
            CheckCollectionOutputList.Add(output);
        }

        /// <summary>
        /// Returns the stored model untyped. It is null after Clear.
        /// </summary>
        public object GetBeforeAutoModel()
        {
            return AutomationData.BeforeAutoModel;
        }

        /// <summary>
        /// Looks in the m_MaxFactors cache first. On a miss it chooses the fire or normal list by
        /// stage. Without an Available status it builds a keyed Null copy that carries the status;
        /// with one it takes the list's maximum. Results are cached whatever their status, so a
        /// later status change is not seen until Clear.
        /// </summary>
        public LorvaraCellEngineCheckUnityFactor GetMaxFactor(LorvaraCellBeamFailureType type,
                                                          LorvaraDesignSituation stage,
                                                          LorvaraLimitState state)
        {
            var maxFactor = m_MaxFactors.FirstOrDefault(x =>
                                                    x.FailureMode == type && x.LimitState == state &&
                                                    x.DesignSituation == stage);
            if (maxFactor != null) return maxFactor;

            var factors = stage == LorvaraDesignSituation.Fire ? FireUnityFactors : UnityFactors;

            // With no matching status entry, the result has the Unknown status, as on Null.
            var checkStatus = Statuses.FirstOrDefault(x =>
                x.FailureType == type && x.LimitState == state && x.DesignSituation == stage);
            // Starting from a copy lets the keys and status be set without touching the shared
            // Null.
            LorvaraCellEngineCheckUnityFactor result = LorvaraCellEngineCheckUnityFactor.Null.Copy();
            result.FailureMode = type;
            result.DesignSituation = stage;
            result.LimitState = state;
            if (checkStatus?.Status != LorvaraCellBeamOutputValueStatus.Available)
            {
                result.Status = checkStatus?.Status ?? LorvaraCellBeamOutputValueStatus.Unknown;
            }
            else
            {
                // This returns the object stored in the list, not a copy. If no factor matches, it
                // returns the shared Null itself with Unknown keys.
                result = factors.GetMaxFactor(type, stage, state);
            }

            m_MaxFactors.Add(result);

            return result;
        }

        /// <summary>
        /// Yields one factor per Available status, in Statuses order. A status listed twice yields
        /// the same cached object twice.
        /// </summary>
        public List<LorvaraCellEngineCheckUnityFactor> GetMaxFactors()
        {
            var result = new List<LorvaraCellEngineCheckUnityFactor>();
            foreach (var status in Statuses)
            {
                if (status.Status == LorvaraCellBeamOutputValueStatus.Available)
                {
                    result.Add(GetMaxFactor(status.FailureType, status.DesignSituation, status.LimitState));
                }
            }

            return result;
        }

        /// <summary>
        /// Resets the lists, the cached factors and the automation data so the lazy properties
        /// recompute on their next read. UnityFactors, FireUnityFactors, ModelBeamType and the
        /// version string are kept.
        /// </summary>
        public void Clear()
        {
            CheckCollectionOutputList.Clear();
            FireSummary.Clear();
            m_MaxFactors.Clear();
            Statuses.Clear();
            _maxUfUlsNormal = null;
            _maxUfUlsConstruction = null;
            _maxUfSLSNormal = null;
            _minConShearUfUlsNormal = null;
            AutomationData.HtmlAutomationLog = "";
            AutomationData.BeforeAutoModel = null;
        }

        public void ClearLog()
        {
            AutomationData.HtmlAutomationLog = "";
        }

        /// <summary>
        /// Stamps the results with the version constant from the core library.
        /// </summary>
        public void UpdateVersion()
        {
           CellBeamVersionUsedForAnalysis =  Lorvara.Core.LorvaraCellBeamVersion.VERSION;
        }

        /// <summary>
        /// Scans the fire or normal list for entries of the given failure mode and situation,
        /// without checking the limit state. The first match seeds the minimum, and a strict
        /// less-than keeps the earliest of equal values. For values 0.8, 0.5, 0.5 it returns the
        /// first 0.5. With no match it returns null.
        /// </summary>
        private LorvaraCellEngineCheckUnityFactor GetMinFactor(LorvaraCellBeamFailureType type,
                                                           LorvaraDesignSituation stage)
        {
            LorvaraCellEngineCheckUnityFactor minUf = null;
            var factors = stage==LorvaraDesignSituation.Fire ? FireUnityFactors:UnityFactors;

            for (var i = 0; i < factors.Count; i++)
            {
                if (factors[i].FailureMode != type || factors[i].DesignSituation != stage) continue;

                if (minUf == null)
                {
                    minUf = factors[i];
                }

                // The filter above already guarantees the type and stage tests. On the first match
                // the value is compared with itself, so nothing changes.
                if (factors[i].DesignSituation == stage && factors[i].Value < minUf.Value &&
                    factors[i].FailureMode == type)
                {
                    minUf = factors[i];
                }
            }

            return minUf;
        }

        /// <summary>
        /// Plain per-check values for fire results. Only pyW is derived here.
        /// </summary>
        public class LorvaraCellBeamFireSummary
        {
            public LorvaraCellBeamFailureType FailureType;
            public double FIRE_theta;
            public double WPFTemp;
            public double Web_fac;
            public int WPfac_inc;
            public double pyTWP;
            public double pyBWP;
            public double pyTW;
            public double pyBW;
            public double pyTF;
            public double pyBF;
            public double pyWP;
            public double fcu;
            public int LoadCombinationIndex;
            public int SecIndex;
            public int UnitIndex;
            public double WebSecFac;
            public double BtmFlangeSecFac;
            /// <summary>
            /// Takes the smaller of the two, e.g. pyTW 275 and pyBW 255 give 255.
            /// </summary>
            public double pyW => System.Math.Min(pyTW, pyBW);
            public bool WPFailure;
        }

        /// <summary>
        /// Holds the automation log text and the model captured before automation. The model is
        /// kept untyped.
        /// </summary>
        public class LorvaraCellEngineAutomationData
        {
            public string HtmlAutomationLog;
            public object BeforeAutoModel;
        }
    }
}
