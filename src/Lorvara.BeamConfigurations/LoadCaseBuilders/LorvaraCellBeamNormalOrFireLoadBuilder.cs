/*
 * Builds ultimate, base-design-situation loads for the two shear-overview loading situations. The
 * shared builder is reused, and only the allowed situations, the dry concrete weight and the
 * choice of relevant sources are changed.
 */
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    public class LorvaraCellBeamNormalOrFireLoadBuilder : LorvaraCellBeamLoadBuilderBase
    {
        #region Public Properties

        public static LorvaraCellBeamNormalOrFireLoadBuilder Instance = new LorvaraCellBeamNormalOrFireLoadBuilder();
        public override LorvaraCellBeamLoadingSituation LoadingSituation
        {
            get
            {
                return m_LoadingSituation;
            }
            set
            {
                // Any other situation throws NotSupportedException, so one of these two must be
                // set before building.
                if (value != LorvaraCellBeamLoadingSituation.Overview_VMinLoad && value != LorvaraCellBeamLoadingSituation.ReducedOverview_VMinLoad)
                    throw new System.NotSupportedException();
                m_LoadingSituation = value;
            }
        }

        #endregion Public Properties

        #region Protected Properties

        protected override LorvaraLimitState LimitState => LorvaraLimitState.Ultimate;

        protected override LorvaraDesignSituation DesignSituation => LorvaraDesignSituation.Base;

        #endregion Protected Properties

        #region Protected Methods

        protected override double GetConcreteWeight()
        {
            return CalcConcreteWeight(false);
        }

        /// <summary>
        /// Construction sources are dropped in both situations. The reduced overview leaves the
        /// rest entirely to the minimum-shear-degree rule, which depends on whether the beam is
        /// propped. The plain overview falls back to the base rules.
        /// </summary>
        protected override bool IsRelevantLoad(LorvaraLoadSource LoadSource)
        {
            if (LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Construction))
                return false;
            if (this.m_LoadingSituation == LorvaraCellBeamLoadingSituation.ReducedOverview_VMinLoad)
                return LorvaraCellBeamLoadBuilderBase.ApplicableMinShearDegreeLoad(LoadSource, this.m_Model.UseBeamAsPropped());
            return base.IsRelevantLoad(LoadSource);
        }

        #endregion Protected Methods
    }
}
