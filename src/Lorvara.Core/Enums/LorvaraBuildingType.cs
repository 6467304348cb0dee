namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Use of the building, which sets the fire load factors.
    /// </summary>
    public enum LorvaraBuildingType
    {
        Invalid = -1,
        Other = 0,
        Residential = 1,
        Office = 2, Commercial = Office,
        CarPark = 3,
        Education = 4,
        Storage = 5, Warehouse = Storage,
        NonResidential = 6,
        LowRise = 7
    }
}
