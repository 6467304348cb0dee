/*
 * Composite action kinds 0 to 2; Composite aliases Stud (2), and Stud has no display label.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCompsiteActionType
    {
        [LorvaraEnumStringValue("Non Composite")]
        NonComposite = 0,
        [LorvaraEnumStringValue("Plug Composite")]
        PlugCompo = 1,
        Stud = 2
        , Composite = Stud, PlugComposite = PlugCompo
    }
}
