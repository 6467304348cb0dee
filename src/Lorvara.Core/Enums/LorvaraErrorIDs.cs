/*
 * Error codes: NoError is -1, so real errors start at 0 and the next is 1.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraErrorIDs
    {
        NoError = -1, 
        Invalide_Steel_Garde = 0, 
        Invalide_Max_Thickness
    }
}
