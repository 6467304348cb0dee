/*
 * Holds serviceability results. Only the first three doubles carry DataMember, so the data
 * contract serializer writes only those three.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraAnalysisSLSForcesOutput
    {
        [DataMember]
        public double Mi_SLS_Sec { get; set; }
        
        [DataMember]
        public double Vi_SLS_L_Sec { get; set; }
        
        [DataMember]
        public double Pi_SLS_L_Sec { get; set; }
        
        /// <summary>
        /// These nine properties have no DataMember attribute, so the data contract serializer
        /// skips them and they exist only in memory.
        /// </summary>
        public double Mi_SLS_Normal_Secs { get; set; }
        public double Pi_SLS_L_Normal_Secs { get; set; }
        public double Vi_SLS_L_Normal_Secs { get; set; }
        public double Mi_SLS_Const_Secs { get; set; }
        public double Pi_SLS_L_Const_Secs { get; set; }
        public double Vi_SLS_L_Const_Secs { get; set; }
        public double Mi_SLS_CompConst_Secs { get; set; }
        public double Pi_SLS_L_CompConst_Secs { get; set; }
        public double Vi_SLS_L_CompConst_Secs { get; set; }
    }
}
