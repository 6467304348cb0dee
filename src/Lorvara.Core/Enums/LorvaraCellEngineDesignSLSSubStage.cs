/*
 * SLS sub-stages valued 0 to 3, from Normal through Combined.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraCellEnginedesignSLSSubStage
    {
        Normal = 0, Const, CompositeConst, Combined
    }
}
