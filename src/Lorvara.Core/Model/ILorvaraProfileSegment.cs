/*
 * One segment of a beam profile: settable length and cross-section lookups at a location, for the
 * whole, top or bottom.
 */
namespace Lorvara.Core.Model
{
    public interface ILorvaraProfileSegment
    {
        double Length { get; set; }
        ILorvaraCrossSection GetCrossSectionAt(double location);
        ILorvaraCrossSection GetTopCrossSectionAt(double location);
        ILorvaraCrossSection GetBotCrossSectionAt(double location);
    }
}
