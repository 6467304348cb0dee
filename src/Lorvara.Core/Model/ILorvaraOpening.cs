namespace Lorvara.Core.Model
{
    using Lorvara.Core.Enums;

    /// <summary>
    /// A generic opening with only the type of opening in question.
    /// </summary>
    public interface ILorvaraOpening
    {
        /// <summary>
        /// the type of the opening.
        /// </summary>
        LorvaraWebOpeningType Type { get; }
    }
}
