/*
 * Restraint entry with two settable doubles named k and x.
 */
namespace Lorvara.Core.Model
{
    public interface ILorvaraRestraintData
    {
        double k { get; set; }
        double x { get; set; }
    }
}
