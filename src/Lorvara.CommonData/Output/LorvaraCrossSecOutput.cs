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
        public LorvaraVShearOutput VShear { get; private set; } =new LorvaraVShearOutput();
        
        /// <summary>
        /// MV Attributes of Moment Capacity Under Shear (MV Interaction)
        /// </summary>
        [DataMember]
        public LorvaraMVOutput MV { get; private set; } = new LorvaraMVOutput();
      
        /// <summary>
        /// Attributes of Vierendeel Bending Moment Capacity 
        /// </summary>
        [DataMember]
        public LorvaraVieOutput Vie { get; private set; } = new LorvaraVieOutput();
        
        /// <summary>
        /// LTB
        /// </summary>
        [DataMember]
        public LorvaraLTBOutput LTB { get; private set; } = new LorvaraLTBOutput();
        
        /// <summary>
        /// LTBTorsion
        /// </summary>
        [DataMember]
        public LorvaraLTBTorsioOutput LTBTorsion { get; private set; } = new LorvaraLTBTorsioOutput();
        
        /// <summary>
        /// InForces
        /// </summary>
        [DataMember]
        public LorvaraInternalForcesOutput InForces { get; private set; } = new LorvaraInternalForcesOutput();
        
        /// <summary>
        /// ANFDMoment
        /// </summary>
        [DataMember]
        public LorvaraAnalysisForcesOutput AnaForces { get; private set; } = new LorvaraAnalysisForcesOutput();
        
        /// <summary>
        /// SLS ANFDMoment for output
        /// </summary>
        [DataMember]
        public LorvaraAnalysisSLSForcesOutput AnaSLSForces { get; private set; } = new LorvaraAnalysisSLSForcesOutput();
        
        /// <summary>
        /// SecDef
        /// </summary>
        [DataMember]
        public LorvaraSecDefOutput SecDef { get; private set; } = new LorvaraSecDefOutput();

        /// <summary>
        /// Section Stress
        /// </summary>
        [DataMember]
        public LorvaraSecStressOutput SecStress { get; private set; } = new LorvaraSecStressOutput();
    }
}
