/*
 * Fire procedure choice: VerV8 is 0 and prEN13381 is 1, and all three aliases equal VerV8.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System;
    using System.Web;

    public enum LorvaraCellBeamFireMethod
    {
        [LorvaraEnumStringValue("Version 8 Fire Design Procedure")]
        VerV8, 
        [LorvaraEnumStringValue("EN 13381-9 Fire Procedure")]
        prEN13381
        , EXPLICIT_PIT_TEMP = VerV8, Radiation = VerV8, Dimensional = VerV8
    }
}
