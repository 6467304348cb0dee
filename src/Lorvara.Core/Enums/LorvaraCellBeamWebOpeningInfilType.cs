/*
 * Web opening infill codes 1 to 5 plus -1 for none; 0, the default, names no member, and every
 * alias reuses these six values.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraCellBeamWebOpeningInfilType
    {
        UnDefined = -1, FULL = 1, HALFLEFT = 2, HALFTOP = 3, HALFRIGHT = 4, HALFBTM = 5
        , None = UnDefined, Invalid = UnDefined, Full = FULL, HalfLeft = HALFLEFT
        , HalfTop = HALFTOP, HalfRight = HALFRIGHT, HalfBottom = HALFBTM, InfillRigid1 = FULL
        , InfillNonRigid2 = HALFLEFT, InfillNonRigid3 = HALFTOP, InfillNonRigid4 = HALFRIGHT, InfillRigid3 = HALFBTM
    }
}
