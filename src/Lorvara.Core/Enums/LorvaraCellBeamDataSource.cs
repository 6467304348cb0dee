/*
 * Source-of-data codes for a beam model; only values 0 to 5 carry LorvaraEnumStringValue display
 * strings, while the added values 6 to 10 carry none.
 */
namespace Lorvara.Core.Enums
{
    using System.Web;
    using Lorvara.Core.Utility;

    public enum LorvaraCellBeamDataSource
    {
        /// <summary>
        /// Default, OASYS, DefinedByCellbeam and DefinedByWizard all share 0 with CELLBEAM, so
        /// turning 0 back into a name may give any of them.
        /// </summary>
        [LorvaraEnumStringValue("CELLBEAM.Net")]
        CELLBEAM = 0,
        [LorvaraEnumStringValue("CSC FASTRAK")]
        CSC = 1,
        [LorvaraEnumStringValue("RAM Structural System")]
        RAM = 2,
        [LorvaraEnumStringValue("Revit Integration")]
        CXL = 3,
        [LorvaraEnumStringValue("TSD")]
        TSD = 4,
        [LorvaraEnumStringValue("Scia Engineer")]
        SciaEngineer = 5
        , Default = CELLBEAM, OASYS = CELLBEAM, DefinedByCellbeam = CELLBEAM, DefinedByWizard = CELLBEAM
        , CellbeamXadded = 6, Diaphragm = 7, AddedArticulated = 8, EN1993 = 9
        , NDS = 10
    }
}
