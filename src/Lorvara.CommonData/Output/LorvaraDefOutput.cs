/*
 * Holds thirty-three double values as plain settable properties, with nothing derived between
 * them. The class is marked as a data contract, but no property carries DataMember. The data
 * contract serializer therefore writes none of these values; they live only in memory.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraDefOutput
    {
        public double deltaW { get; set; }
        public double deltaW_O { get; set; }
        public double deltaWh { get; set; }
        public double deltaD { get; set; }
        public double deltaDh { get; set; }
        public double deltaD_O { get; set; }
        public double deltaD_P { get; set; }
        public double deltaWD { get; set; }
        public double deltaWDh { get; set; }
        public double deltaWD_O { get; set; }
        public double deltaS { get; set; }
        public double deltaSh { get; set; }
        public double deltaS_O { get; set; }
        public double deltaPB { get; set; }
        public double deltaPBh { get; set; }
        public double deltaPB_O { get; set; }
        public double deltaPB_P { get; set; }
        public double deltaP { get; set; }
        public double deltaP_O { get; set; }
        public double deltaP_P { get; set; }
        public double deltaI { get; set; }
        public double deltaIh { get; set; }
        public double deltaI_O { get; set; }
        public double deltaI_P { get; set; }
        public double deltaCom { get; set; }
        public double deltaCom_O { get; set; }
        public double deltaCom_P { get; set; }
        public double delta { get; set; }
        public double deltah { get; set; }
        public double delta_O { get; set; }
        public double delta_P { get; set; }
        public double delta_d { get; set; }
        /// <summary>
        /// Like every property above, it is stored as given; no code here sums or checks it against
        /// the others.
        /// </summary>
        public double def_chk_total { get; set; }
    }
}
