/*
 * Steel material adding GradeName and py to ILorvaraMaterial.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Base;

    public interface ILorvaraSteelMaterial : ILorvaraMaterial
    {
        #region Properties

        string GradeName { get; set; }
        double py { get; set; }

        #endregion
    }
}
