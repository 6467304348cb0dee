using System.Runtime.Serialization;
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    /// <summary>
    /// Only the four tee parameters are serialized. MV_Mpc, MV_Ppc and MV_UF have no DataMember and
    /// are dropped when saved.
    /// </summary>
    [DataContract(Namespace = "")]
    public class LorvaraMVOutput
    {
        /// <summary>
        /// The setter is private, so this instance is created with the object and never
        /// replaced; callers fill in its contents instead of assigning a new one.
        /// </summary>
        [DataMember] public LorvaraDoubleEngTeeParam MV_TeeUF { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam MV_Vr { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam MV_Pp { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam MV_te { get; private set; } = new LorvaraDoubleEngTeeParam();
        public double MV_Mpc { get; set; }
        public double MV_Ppc { get; set; }
        public double MV_UF { get; set; }
    }
}
