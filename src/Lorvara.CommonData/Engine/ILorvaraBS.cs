namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// British Standard design code, adding the shear degree limit check to the shared code
    /// contract.
    /// </summary>
    public interface ILorvaraBS : ILorvaraDesignCodeBase
    {
        /// <summary>
        /// Calculates the shear limit degree
        /// </summary>
        /// <param name="Le">Output width</param>
        /// <param name="DPside1">DP side 1 flag</param>
        /// <param name="DPside2">DP side 2 flag</param>
        /// <param name="topSecPy">Value of py for the top T</param>
        /// <param name="topFlangeArea">Area of top flange</param>
        /// <param name="botFlangeArea">Area of bottom flange</param>
        /// <param name="failed">Output flag specifying that shear limit check failed</param>
        /// <returns>Amount of shearable capacity</returns>
        double CalcShearDegreeLimit(double Le, bool DPside1, bool DPside2, double topSecPy,
            double topFlangeArea, double botFlangeArea, out bool failed);
    }
}
