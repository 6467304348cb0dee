/*
 * Seven building categories numbered 0 to 6; Normal shares Office's value 0, so the two names
 * compare equal and a default value is Office.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
    enum LorvaraCbxBuildingType
    {
        Office = 0,
        Storage = 1,
        CarPark = 2,
        Residential = 3,
        Education = 4,
        NoFireDesign = 5,
        Other = 6
        , Normal = Office
    }
}
