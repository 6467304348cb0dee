/*
 * Declares a versioned profile automation options type that adds nothing to its base class.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Base;

namespace Lorvara.CellbeamModel.ModelData
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamProfileAutomateOptions : LorvaraCellBeamProfileAutomateOptionsBase
    {
    }
}
