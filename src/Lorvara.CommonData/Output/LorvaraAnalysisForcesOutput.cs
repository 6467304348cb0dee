/*
 * Holds six double results for the data contract serializer. Each property is a data member, and
 * the empty namespace keeps the written elements free of any XML namespace.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraAnalysisForcesOutput
    {
        [DataMember]
        public double Mi_O_ULS_Sec { get; set; }

        [DataMember]
        public double Mi_M_ULS_Sec { get; set; }

        [DataMember]
        public double Vi_O_ULS_G_Sec { get; set; }         

        [DataMember]
        public double Pi_O_ULS_G_Sec { get; set; }

        [DataMember]
        public double Vi_M_ULS_L_Sec { get; set; }

        [DataMember]
        public double Pi_M_ULS_L_Sec { get; set; }       
    }
}
