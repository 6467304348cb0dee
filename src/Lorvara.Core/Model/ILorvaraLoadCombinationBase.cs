/*
 * Numbered load combination with separate partial safety factors for live and superimposed dead
 * load.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;

    public interface ILorvaraLoadCombinationBase : ILorvaraObjectBase
    {
        int No { get; set; }
        double SafetyPartialLiveFactor { get; set; }
        double SafetyPartialSuperDeadFactor { get; set; }
    }
}
