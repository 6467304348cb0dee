/*
 * Classes 1 to 4 match their numbers; 0, the default, names nothing.
 */
namespace Lorvara.Core.Enums
{
    using System.Web;

    using Lorvara.Core.Utility;

    public enum LorvaraSectionClassification
    {
        Class1 = 1, Class2 = 2, Class3 = 3, Class4 = 4, UnKnown = -1
    }
}
