/*
 * Concrete weight: NormalWeight 0, LightWeight 1, Undefined -1; LightWeight and Lightweight are
 * distinct names for the same value 1.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Interfaces;
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraConcreteType
    {
        [LorvaraEnumStringValue("Normal Weight")]
        NormalWeight = 0,
        [LorvaraEnumStringValue("Light Weight")]
        LightWeight = 1,
        Undefined = -1
        , Normal = NormalWeight, Lightweight = LightWeight, Invalid = Undefined
    }
}
