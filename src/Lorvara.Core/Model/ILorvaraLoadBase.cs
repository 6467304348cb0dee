/*
 * Shared shape of every load: design situation, limit state, loading situation, source, type,
 * direction, a PFactor and zero handling.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;
    using Lorvara.Core.Enums;

    public interface ILorvaraLoadBase : ILorvaraObjectBase
    {
        LorvaraDesignSituation DesignSituation { get; set; }
        LorvaraLimitState LimitState { get; set; }
        LorvaraCellBeamLoadingSituation LoadingSituation { get; set; }
        LorvaraLoadSource LoadSource { get; set; }
        LorvaraLoadType LoadType { get; set; }
        /// <summary>
        /// SetZero and IsZero form a pair for clearing a load and testing whether it is cleared.
        /// </summary>
        void SetZero();
        bool IsZero();
        double PFactor
        {
            get;
            set;
        }
        /// <summary>
        /// LorvaraLoadDirection aliases LD_VERT to GLOBALZ, so either name gives the same
        /// direction.
        /// </summary>
        LorvaraLoadDirection LoadDirection
        {
            get;
            set;
        }
    }
}
