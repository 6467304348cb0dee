/*
 * Mixes thirteen double properties with seven public double fields. The class is marked
 * DataContract without any DataMember, so DataContractSerializer writes none of these values.
 */
using System.Runtime.Serialization;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraSecStressOutput
    {
        public double sigmat1 { get; set; }
        public double sigmac1 { get; set; }

        public double sigmat2 { get; set; }
        public double sigmac2 { get; set; }

        public double sigmat3 { get; set; }
        public double sigmac3 { get; set; }

        public double sigmat { get; set; }
        public double sigmac { get; set; }

        /// <summary>
        /// This is a public field rather than a property, and default(double) is 0, the same as
        /// having no initializer. Code that lists only properties through reflection or binding
        /// will not see it.
        /// </summary>
        public double UF_Stress = default(double);

        public double sigmacc { get; set; }
        public double sigmacc_const { get; set; }

        public double stress_UFcc { get; set; }
        public double stress_UFt { get; set; }
        public double stress_UFb { get; set; }

        /// <summary>
        /// There are three pairs here, each with a _CompConst twin, and all are separate fields;
        /// setting one leaves its twin at 0.
        /// </summary>
        public double Ix_cracked = default(double);

        public double Ix_cracked_CompConst = default(double);
        public double ZconCracked = default(double);
        public double ZconCracked_CompConst = default(double);
        public double ye_c = default(double);
        public double ye_c_CompConst = default(double);
    }
}
