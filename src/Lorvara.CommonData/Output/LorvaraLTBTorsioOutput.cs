/*
 * Holds eleven double results, each marked DataMember, for DataContractSerializer under an empty
 * XML namespace.
 */
using System.Runtime.Serialization;
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraLTBTorsioOutput
    {
        /// <summary>
        /// All members share Order 0, so the serializer sorts them by name rather than by where
        /// they are declared: Ka is written first and UF2 last. Renaming a member changes both its
        /// element name and its position.
        /// </summary>
        [DataMember(Order = 0)] public double UF { get; set; }
        [DataMember(Order = 0)] public double Mw_Rd { get; set; }
        [DataMember(Order = 0)] public double Mz_Rd { get; set; }
        [DataMember(Order = 0)] public double Phi { get; set; }
        [DataMember(Order = 0)] public double UF1 { get; set; }
        [DataMember(Order = 0)] public double UF2 { get; set; }
        [DataMember(Order = 0)] public double Mz_Ed { get; set; }
        [DataMember(Order = 0)] public double Mw_Ed { get; set; }
        [DataMember(Order = 0)] public double Ka { get; set; }
        [DataMember(Order = 0)] public double Kw { get; set; }
        [DataMember(Order = 0)] public double Kzw { get; set; }

        public LorvaraLTBTorsioOutput() { }
    }
}
