/*
 * Holds two plain doubles with public setters and sixteen Tee parameter objects created along with
 * the output. Every member is a DataMember without Order, so DataContractSerializer writes
 * elements sorted by name rather than in declaration order. For example, vierendeel_MC is written
 * before vierendeel_MpC.
 */
using Lorvara.CommonData.EngVariableTypes;
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraVieOutput
    {
        /// <summary>
        /// Renaming any member changes its XML element name and its sorted place, so previously
        /// written data no longer fills it.
        /// </summary>
        [DataMember] public double vierendeel_VRc { get; set; }
        /// <summary>
        /// Tee parameters are created with the object and exposed without a public setter, so one instance
        /// lasts for the life of the output.
        /// </summary>
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_MpC { get; private set; } = new LorvaraDoubleEngTeeParam();
        /// <summary>
        /// DataContractSerializer does not run field initializers when it reads this type, so any
        /// of these objects missing from the input comes back null rather than empty.
        /// </summary>
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_MC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_VpC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_VC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_teC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_PuC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_PC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_thetaC { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_UF { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_v { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_Mvi { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_Mvr { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_Vi_e { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_Vp_e { get; private set; } = new LorvaraDoubleEngTeeParam();
        /// <summary>
        /// This plain double is separate from vierendeel_ae below, and nothing in this class copies
        /// one into the other.
        /// </summary>
        [DataMember] public double vierendeel_final_ae { get; set; }
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_ae { get; private set; } = new LorvaraDoubleEngTeeParam();
        [DataMember] public LorvaraDoubleEngTeeParam vierendeel_ge { get; private set; } = new LorvaraDoubleEngTeeParam();
    }
}
