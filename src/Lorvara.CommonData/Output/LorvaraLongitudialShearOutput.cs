/*
 * Holds doubles and three flags as plain settable properties, with no serialization attributes and
 * no derived values. Every field is written and read by outside code, so nothing here keeps them
 * consistent with each other.
 */
namespace Lorvara.CommonData.Output
{
    public class LorvaraLongitudialShearOutput
    {
        public double longShear_Va { get; set; }
        public double longShear_Va_m { get; set; }
        public double longShear_Vrp { get; set; }
        public double longShear_Acv { get; set; }
        public double longShear_Acv0 { get; set; }
        public double longShear_eta { get; set; }
        public double longShear_VR { get; set; }
        public double longShear_UF { get; set; }
        public double longShear_VRa { get; set; }
        public double longShear_Vaa { get; set; }
        public double longShear_Acva { get; set; }
        public double longShear_VRb { get; set; }
        public double longShear_Vbb { get; set; }
        public double longShear_Acvb { get; set; }
        public double longShear_NoPT { get; set; }
        public double longShear_EC_vEd_m { get; set; }
        public double longShear_EC_hf { get; set; }
        public double longShear_EC_fcd { get; set; }
        public double longShear_EC_v { get; set; }
        public double longShear_EC_theta { get; set; }
        public bool TranReinf_AddReinf { get; set; }
        public double MeshOrBar_Aba { get; set; }
        public double MeshOrBar_Abb { get; set; }
        public double TranReinf_EC_addMeshOrBar { get; set; }
        public double TranReinf_EC_CalculatedAddMeshOrBar { get; set; }
        public double TranReinf_EC_minMeshOrBarLimit { get; set; }
        /// <summary>
        /// A plain flag stored as given; nothing here links it to the other properties.
        /// </summary>
        public bool IsPlanebbApplicable { get; set; }
    }
}
