/*
 * Base for serviceability load builders. It fixes the limit state to serviceability and, when the
 * model uses the deck as propped, halves the concrete, deck and PCU weight loads computed by the
 * base builder.
 */
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    public abstract class LorvaraCellBeamServiceabilityLoadBuilder : LorvaraCellBeamLoadBuilderBase
    {
        #region Protected Properties

        protected override LorvaraLimitState LimitState => LorvaraLimitState.Serviceability;

        #endregion Protected Properties

        #region Protected Methods

        /// <summary>
        /// Example: a base concrete weight of 3.0 becomes 1.5 with a propped deck and stays 3.0
        /// otherwise. The deck and PCU overrides below follow the same rule.
        /// </summary>
        protected override double CalcConcreteWeight(bool wetConcrete)
        {
            var concreteWeight = base.CalcConcreteWeight(wetConcrete);
            if (this.m_Model.UseDeckAsPropped())
                concreteWeight = concreteWeight / 2;
            return concreteWeight;
        }
        protected override double GetDeckWeightLoad()
        {
            var load = base.GetDeckWeightLoad();
            if (m_Model.UseDeckAsPropped()) load /= 2;
            return load;
        }

        protected override double GetPcuWeightLoad(bool includeInsituCon)
        {
            var load = base.GetPcuWeightLoad(includeInsituCon);
            if (m_Model.UseDeckAsPropped()) load /= 2;
            return load;
        }

        #endregion Protected Methods
    }
}
