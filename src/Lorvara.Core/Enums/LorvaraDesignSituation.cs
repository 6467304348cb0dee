/*
 * Design situations Construction 0, Normal 1, Fire 2; each alias, such as Persistent or ACD, maps
 * onto one of these three.
 */
namespace Lorvara.Core.Enums
{
    public enum LorvaraDesignSituation
    {
        Construction, Normal, Fire
        , Persistent = Normal, Persistant = Normal, Permanent = Normal, Base = Normal
        , DS_Accidental = Fire, AccidentalLoading = Fire, ACD = Fire, Transient = Construction
        , Constuction = Construction
    }
}
