/*
 * Shared constants for unity limits, gravity and steel density.
 */
namespace Lorvara.Core.Utility
{
    public static class LorvaraConstants
    {
        public const double UNITYFACTORLIMIT = 1;

        public const double OUTLIMITUF = 2.99;
        /// <summary>
        /// Gravitational acceleration, about 9.81.
        /// </summary>
        public const double GRAVITYFACTOR = 9.8100004196167;
        /// <summary>
        /// 7850 is the usual steel density in kilograms per cubic metre.
        /// </summary>
        public const double STEELDENSITY = 7850;
    }
}
