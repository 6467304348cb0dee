/*
 * Plastic section properties: a total plastic area and four more settable values, with no
 * behaviour of their own.
 */
using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    public interface ILorvaraCellEngineSectionPlasticProperty
    {
        double AtotP { get; set; }
        double sx { get; set; }
        double sy { get; set; }
        double xp { get; set; }
        double yp { get; set; }
    }
}
