namespace Lorvara.Core.Enums
{
    using System.Web;

    using Lorvara.Core.Utility;

    /// <summary>
    /// Represents the country/region involved in the project.
    /// </summary>
    public enum LorvaraCountry
    {
        /// <summary>
        /// UK is shown to the user as "UK/Ireland".
        /// </summary>
        [LorvaraEnumStringValue("UK/Ireland")]
        UK,
        Germany,
        France,
        Switzerland,
        Belgium,
        Netherlands,
        Undefined = -1
        , Brazil = 6, Czech = 7
        , India = 10, UnitedStates = 13
    }
}
