using Lorvara.Core.Enums;

namespace Lorvara.Core.Model
{
    /// <summary>
    /// Section properties of a cross section; it adds no member of its own.
    /// </summary>
    public interface ILorvaraSectionProperty
    {
    }

    /// <summary>
    /// The kind of a design check; it adds no member of its own.
    /// </summary>
    public interface ILorvaraDesignCheckType
    {
    }

    /// <summary>
    /// A slab of a given type.
    /// </summary>
    public interface ILorvaraSlab
    {
        LorvaraSlabType SlabType { get; }
    }

    /// <summary>
    /// A concrete slab; it adds no member of its own.
    /// </summary>
    public interface ILorvaraConcreteSlab : ILorvaraSlab
    {
    }
}
