/*
 * Describes a slab opening through five settable values: L, W, x, y and an integer Side.
 */
namespace Lorvara.CommonData.Engine
{
    //
    // Slab Openings
    //
    public interface ILorvaraCellEngineSlabOpenings
    {
        double L { get; set; }
        int Side { get; set; }
        double W { get; set; }
        double x { get; set; }
        double y { get; set; }
    }
}
