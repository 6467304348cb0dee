using System.Runtime.Serialization;
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    /// <summary>
    /// LorvaraCrossSecOutput
    /// </summary>
    [DataContract(Namespace = "")]
    public class LorvaraCrossSecOutput
    {
        /// <summary>
        /// provide index of current sec
        /// </summary>
        public int Index { get; set; }

        /// <summary>
        /// provide local index of current sec
        /// </summary>
        public int LocalIndex { get; set; }

        /// <summary>
        /// section length
        /// </summary>
        public double Xi { get; set; }

        /// <summary>
        /// Xi_P
        /// </summary>
        public double Xi_P { get; set; }

        /// <summary>
        /// IsOpening
        /// </summary>
        public bool IsOpening { get; set; }

        /// <summary>
        /// IsEndSection (used to defined web thickness)
        /// </summary>
        public bool IsEndSection { get; set; }

        /// <summary>
        /// Attributes of Shear Capacity (Vertical Shear)
        /// </summary>
        [DataMember]
        public LorvaraVShearOutput VShear { get; } =new LorvaraVShearOutput();
        
        /// <summary>
        /// MV Attributes of Moment Capacity Under Shear (MV Interaction)
        /// </summary>
        [DataMember]
        public LorvaraMVOutput MV { get; } = new LorvaraMVOutput();
      
        /// <summary>
        /// Attributes of Vierendeel Bending Moment Capacity 
        /// </summary>
        [DataMember]
        public LorvaraVieOutput Vie { get; } = new LorvaraVieOutput();
        
        /// <summary>
        /// LTB
        /// </summary>
        [DataMember]
        public LorvaraLTBOutput LTB { get; } = new LorvaraLTBOutput();
        
        /// <summary>
        /// LTBTorsion
        /// </summary>
        [DataMember]
        public LorvaraLTBTorsioOutput LTBTorsion { get; } = new LorvaraLTBTorsioOutput();
        
        /// <summary>
        /// InForces
        /// </summary>
        [DataMember]
        public LorvaraInternalForcesOutput InForces { get; } = new LorvaraInternalForcesOutput();
        
        /// <summary>
        /// ANFDMoment
        /// </summary>
        [DataMember]
        public LorvaraAnalysisForcesOutput AnaForces { get; } = new LorvaraAnalysisForcesOutput();
        
        /// <summary>
        /// SLS ANFDMoment for output
        /// </summary>
        [DataMember]
        public LorvaraAnalysisSLSForcesOutput AnaSLSForces { get; } = new LorvaraAnalysisSLSForcesOutput();
        
        /// <summary>
        /// SecDef
        /// </summary>
        [DataMember]
        public LorvaraSecDefOutput SecDef { get; } = new LorvaraSecDefOutput();

        /// <summary>
        /// Section Stress
        /// </summary>
        [DataMember]
        public LorvaraSecStressOutput SecStress { get; } = new LorvaraSecStressOutput();
    }
}
