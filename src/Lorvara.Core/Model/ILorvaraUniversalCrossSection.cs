namespace Lorvara.Core.Model
{
    /// <summary>
    /// A single rolled I-section, described by its main dimensions.
    /// </summary>
    public interface ILorvaraUniversalCrossSection : ILorvaraCrossSection
    {
        #region Properties

        /// <summary>
        /// The overall depth of a section.
        /// </summary>
        double DepthOfSection { get; set; }

        /// <summary>
        /// The overall width of a section.
        /// </summary>
        double WidthOfSection { get; set; }

        /// <summary>
        /// The web thickness.
        /// </summary>
        double ThicknessOfWeb { get; set; }

        /// <summary>
        /// The flange thickness.
        /// </summary>
        double ThicknessOfFlange { get; set; }

        #endregion
    }
}
