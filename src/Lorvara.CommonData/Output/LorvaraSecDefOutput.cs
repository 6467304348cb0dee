/*
 * Holds nine doubles named Di_..._AtIntervals: eight separate stage or load values and one total.
 * The class is marked DataContract, but no member carries DataMember, so DataContractSerializer
 * writes none of them.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraSecDefOutput
    {
        public double Di_Construction_AtIntervals { get; set; }
        // Composite Construction Stage Deflection at time intervals
        public double Di_PC_COMPOSITE_CONSTRUCTION_AtIntervals { get; set; }

        public double Di_Imposed_AtIntervals { get; set; }
        public double Di_Dead_AtIntervals { get; set; }

        public double Di_BeamPropRemoval_AtIntervals { get; set; }
        public double Di_Wind_AtIntervals { get; set; }
        public double Di_Snow_AtIntervals { get; set; }

        public double Di_DeckPropRemoval_AtIntervals { get; set; }

        /// <summary>
        /// The total is stored on its own, and nothing here adds the other eight values into it.
        /// </summary>
        public double Di_Total_AtIntervals { get; set; }
    }
}
