namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// Describes the project types possible.
    /// </summary>
    public enum LorvaraCellBeamProjectType
    {
        /// <summary>
        /// Cellbeam projects all beams are Cellbeams.
        /// </summary>
        Cellbeam, 

        /// <summary>
        /// FENVAVIA all beams are FENVAVIA.
        /// </summary>
        FENVAVIA, Mixed
        , ContinuousBeam = Cellbeam
    }
}
