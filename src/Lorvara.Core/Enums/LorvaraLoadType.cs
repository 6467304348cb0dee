/*
 * Load kinds Force 0, Moment 1, Torque 2, UnDefined -1; Point and Uniform both equal Force, so the
 * value alone cannot tell them apart.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraLoadType
    {
        Force, Moment, Torque, UnDefined = -1
        , LT_Force = Force, LtMoment = Moment, EnumConcentratedMoment = Moment, LtTorsion = Torque
        , EnumNone = UnDefined, Point = Force, Uniform = Force, Direct = 5
        , DirectLoad = Direct, External = Direct, CharacteristicValue = 6, DesignValue = 7
    }
}
