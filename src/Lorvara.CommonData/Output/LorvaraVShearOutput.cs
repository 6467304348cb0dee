/*
 * Only the three Tee parameter objects carry DataMember, so DataContractSerializer skips the
 * UF_VerticalShear double.
 */
using Lorvara.CommonData.EngVariableTypes;
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraVShearOutput
    {
        public double UF_VerticalShear { get; set; }
        /// <summary>
        /// The serializer skips initializers when reading, so an object absent from the input is
        /// left null.
        /// </summary>
        [DataMember] public LorvaraDoubleEngTeeParam VShear_Vi { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam VShear_Vp { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParamEx FENVAVIA_Venc { get; private set; } = new LorvaraDoubleEngTeeParamEx();
    }
}
