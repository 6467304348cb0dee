/*
 * Holds twelve double results and has a public parameterless constructor. The class is marked
 * DataContract, yet no property carries DataMember, so DataContractSerializer writes none of them.
 */
using System.Runtime.Serialization;
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraLTBOutput
    {
        public double UF { get; set; }
        public double Mcr { get; set; }
        public double Ncr_Minor { get; set; }
        public double Ncr_Major { get; set; }
        public double Beam_Mb { get; set; }
        public double Mbar { get; set; }
        public double Pbar { get; set; }
        public double Beam_Pc { get; set; }
        public double Kyy { get; set; }
        public double axUF { get; set; }
        public double UF_LTB { get; set; }
        public double maxUF { get; set; }

        public LorvaraLTBOutput() { }
    }
}
