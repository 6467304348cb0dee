/*
 * Holds twenty public double fields as a plain record. The class is a data contract, but no field
 * has DataMember, so the data contract serializer writes none of them.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraEndReactionsOutput
    {
        public double RHS_dead;
        public double RHS_live;
        public double RHS_sdead;
        public double RHS_snow;
        public double RHS_wind;
        public double RHSM_dead;
        public double RHSM_live;

        public double RHSM_sdead;
        public double RHSM_snow;
        public double RHSM_wind;
        public double LHS_dead;
        public double LHS_live;
        public double LHS_sdead;
        public double LHS_snow;
        public double LHS_wind;
        public double LHSM_dead;
        public double LHSM_live;
        public double LHSM_sdead;
        public double LHSM_snow;
        public double LHSM_wind;

        /// <summary>
        /// Sets each of the twenty fields to zero, one RHS and LHS pair at a time. A field added to
        /// the class needs a line here, or it will keep its old value across resets.
        /// </summary>
        public void ResetReactions()
        {
            RHS_dead = 0;
            LHS_dead = 0;
            RHS_live = 0;
            LHS_live = 0;
            RHS_sdead = 0;
            LHS_sdead = 0;
            RHS_snow = 0;
            LHS_snow = 0;
            RHS_wind = 0;
            LHS_wind = 0;
            RHSM_dead = 0;
            LHSM_dead = 0;
            RHSM_live = 0;
            LHSM_live = 0;
            RHSM_sdead = 0;
            LHSM_sdead = 0;
            RHSM_snow = 0;
            LHSM_snow = 0;
            RHSM_wind = 0;
            LHSM_wind = 0;
        }
    }
}
