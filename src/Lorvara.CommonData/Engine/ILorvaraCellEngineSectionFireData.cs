namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// Fire-stage temperatures for one section; the reference-beam values sit beside the averaged
    /// flange and web values.
    /// </summary>
    public interface ILorvaraCellEngineSectionFireData
    {
        /// <summary>
        /// Deep beam with/without ribs/post, composite
        /// </summary>
        double theta { get; set; }

        /// <summary>
        /// Temperature of bottom flange of reference beam
        /// </summary>
        double thetaB_ref { get; set; }

        /// <summary>
        /// Averaging temperature of bottom flange
        /// </summary>
        double thetaBF { get; set; }

        /// <summary>
        /// Averaging temperature of bottom web
        /// </summary>
        double thetaBW { get; set; }
        /// <summary>
        /// Averaging temperature of bottom web post
        /// </summary>
        double thetaBWP { get; set; }            // Averaging temperature of bottom web post

        /// <summary>
        /// Interface temperature
        /// </summary>
        double thetai { get; set; }

        /// <summary>
        /// Slab
        /// </summary>
        double thetaR { get; set; }

        /// <summary>
        /// weighted average temperature of filled reinforced concrete slab in the composite area of rein- 
        /// forced concrete slab and /or a web aperture
        /// </summary>
        double thetas { get; set; }

        /// <summary>
        /// Temperature of top flange of reference beam
        /// </summary>
        double thetaT_ref { get; set; }

        /// <summary>
        /// Averaging temperature of top flange
        /// </summary>
        double thetaTF { get; set; }

        /// <summary>
        /// Averaging temperature of top web
        /// </summary>
        double thetaTW { get; set; }
        /// <summary>
        /// Averaging temperature of top web post
        /// </summary>
        double thetaTWP { get; set; }            // Averaging temperature of top web post
        double thetaWTEE { get; set; }
    }
}
