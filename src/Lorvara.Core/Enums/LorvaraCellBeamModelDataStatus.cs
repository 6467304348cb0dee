/*
 * Whether model data was created or modified, internally or externally, as values 0 to 3 with
 * display labels; Normal and Converted alias 0 and 1.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamModelDataStatus
    {
        [LorvaraEnumStringValue("New [Created Internally]")]
        CreatedInternally = 0, 
        [LorvaraEnumStringValue("Modified [Modified Internally]")]
        ModifiedInternally = 1, 
        [LorvaraEnumStringValue("New [Created Externally]")]
        CreatedExternally = 2, 
        [LorvaraEnumStringValue("Replaced [Modified Externally]")]
        ModifiedExternally = 3
        , Normal = CreatedInternally, Converted = ModifiedInternally
    }
}
