/*
 * Carries twelve double results sharing the USFBlongSlabShear_ prefix in a plain class with no
 * serialization attributes; each stays 0 until a caller sets it.
 */
namespace Lorvara.CommonData.Output
{
    public class LorvaraFENVAVIALongitudialShearOutput
    {
        public double USFBlongSlabShear_fcd { get; set; }

        public double USFBlongSlabShear_v { get; set; }

        public double USFBlongSlabShear_theta { get; set; }

        public double USFBlongSlabShear_UFb { get; set; }

        public double USFBlongSlabShear_N_qRd { get; set; }

        public double USFBlongSlabShear_x_dist { get; set; }

        public double USFBlongSlabShear_V_plug_cell { get; set; }

        public double USFBlongSlabShear_h_ceff1 { get; set; }

        public double USFBlongSlabShear_h_ceff2 { get; set; }

        public double USFBlongSlabShear_vEd { get; set; }

        public double USFBlongSlabShear_VR { get; set; }

        /// <summary>
        /// The values ending in UF and UFb are stored separately, and neither is derived from the
        /// other here.
        /// </summary>
        public double USFBlongSlabShear_UF { get; set; }
    }
}
