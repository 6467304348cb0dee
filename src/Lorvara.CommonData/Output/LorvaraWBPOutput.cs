/*
 * Holds an int Index and three doubles. The class is marked DataContract without DataMember, so
 * none are serialized.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraWBPOutput
    {
        public int Index { get; set; }

        public double UF { get; set; }

        public double Vh_post { get; set; }
        public double vh_buck { get; set; }
    }
}
