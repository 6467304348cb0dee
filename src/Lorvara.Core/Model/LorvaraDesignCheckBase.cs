using Lorvara.Core.Enums;

namespace Lorvara.Core.Model
{
    /// <summary>
    /// An abstract class for result.
    /// </summary>
    public abstract class LorvaraDesignCheckBase
    {
        protected ILorvaraDesignCheckType m_DesignCheckType;
        protected bool m_Passes;

        /// <summary>
        /// Each derived check reports its own failure type.
        /// </summary>
        public abstract LorvaraCellBeamFailureType DesignCheckType { get; }
        /// <summary>
        /// Passes is set separately and is not tied to CalcCapacityRatio.
        /// </summary>
        public bool Passes { get { return m_Passes; } set { m_Passes = value; } }

        /// <summary>
        /// Calculates the capacity ratio.
        /// (derived classes should override this function)
        /// </summary>
        /// <returns></returns>
        public virtual double CalcCapacityRatio()
        {
            // Zero is returned for any check that does not override this.
            return 0;
        }
    }
}
