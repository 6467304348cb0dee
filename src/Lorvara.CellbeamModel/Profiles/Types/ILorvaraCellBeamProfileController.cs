/*
 * Joins the geometry profile controller with the cell beam profile, and adds cross-section
 * locations, an opening lookup by location, mass and mean surface area.
 */
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Profiles.Types
{
    public interface ILorvaraCellBeamProfileController : ILorvaraGeometryProfileController, ILorvaraCellBeamProfile
    {
        double[] GetCrossSectionLocations();
        ILorvaraOpening GetOpeningAt(double location);
        double Mass { get; }
        double MeanSurfaceArea { get; }
    }
}
