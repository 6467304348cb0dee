namespace Lorvara.CommonData.Output
{
    /// <summary>
    /// SecAnaOut
    /// </summary>
    public class SecAnaOut
    {
        /// <summary>
        /// Xi_P  Hole Center Location
        /// </summary>
        public double Xi_P { get; set; }

        /// <summary>
        /// Mi_Sec
        /// </summary>
        public double Mi_Sec { get; set; }

        /// <summary>
        /// Vi_Sec
        /// </summary>
        public double Vi_Sec { get; set; }

        /// <summary>
        /// Pi_Sec
        /// </summary>
        public double Pi_Sec { get; set; }

        /// <summary>
        /// Vi_Sec_L
        /// </summary>
        public double Vi_Sec_L { get; set; }

        /// <summary>
        /// Pi_Sec_L
        /// </summary>
        public double Pi_Sec_L { get; set; }

        /// <summary>
        /// Dxi_Sec
        /// </summary>
        public double Dxi_Sec { get; set; }

        /// <summary>
        /// Dyi_Sec
        /// </summary>
        public double Dyi_Sec { get; set; }

        /// <summary>
        /// Di_Sec
        /// </summary>
        public double Di_Sec { get; set; }
	
        /// <summary>
        /// Deflection Angle
        /// </summary>
        public double phi { get; set; }

        /// <summary>
        /// Slope
        /// </summary>
        public double phi_dash { get; set; }

        /// <summary>
        /// Curvature
        /// </summary>
        public double phi_dash_dash { get; set; }
    }
}
