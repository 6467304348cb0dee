/*
 * Declares an empty load factoring provider whose behaviour all comes from its base provider.
 */
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
namespace Lorvara.BeamConfigurations.LoadCaseBuilders
{
    internal class LorvaraCellBeamECLoadFactoringProvider: LorvaraCellBeamLoadFactoringProvider
    {

    }
}
