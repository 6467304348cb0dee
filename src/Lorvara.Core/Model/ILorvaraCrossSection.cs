/*
 * Minimum cross-section contract: material, section family and an integer TableIndex.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;
    using Lorvara.Core.Enums;

    public interface ILorvaraCrossSection : ILorvaraObjectBase
    {
        #region Properties

        ILorvaraMaterial Material { get; set; }
        /// <summary>
        /// SectionType is a Flags enum, so it may hold combined values such as UB.
        /// </summary>
        LorvaraCrossSectionType SectionType { get; set; }
        int TableIndex { get; set; }

        #endregion
    }
}
