/*
 * Section built from separate top and bottom shapes, each with its own depth, width, web and
 * flange thickness and shear area.
 */
namespace Lorvara.Core.Model
{
    public interface ILorvaraDoubleUniversalShapeCrossSection:ILorvaraCrossSection, ILorvaraSectionProperty
    {
        double TopSectionShearArea { get; set; }
        double BotSectionShearArea { get; set; }
        /// <summary>
        /// Only the overall depth cannot be set through this interface, unlike the per-part depths.
        /// </summary>
        double DepthOfSection { get; }
        double DepthOfTopSection { get; set; }
        double WidthOfTopSection { get; set; }
        double ThicknessOfTopWeb { get; set; }
        double ThicknessOfTopFlange { get; set; }
        double DepthOfBotSection { get; set; }
        double WidthOfBotSection { get; set; }
        double ThicknessOfBotWeb { get; set; }
        double ThicknessOfBotFlange { get; set; }
    }
}
