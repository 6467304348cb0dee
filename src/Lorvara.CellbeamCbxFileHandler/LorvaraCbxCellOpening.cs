namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// One web opening. A class, not a struct: the export adds a cell to the list and then sets it
    /// through Cells[i], and the readers fill its stiffeners as soon as it is created.
    /// </summary>
    class LorvaraCbxCellOpening
    {
        internal float Diameter;
        internal float Spacing;
        internal float DistanceFromLeftCell;
        internal float DistanceFromRightCell;
        internal float DistanceFromLeftSupport;
        internal LorvaraCbxOpeningType OpeningType;
        internal LorvaraCbxStiffTypes stif_Type;
        internal LorvaraCbxHorizPlateStiff HorizPlateStiff = new LorvaraCbxHorizPlateStiff();
        internal LorvaraCbxInfilStiff InfilStiff = new LorvaraCbxInfilStiff();
        internal LorvaraCbxRingStiff RingStiff = new LorvaraCbxRingStiff();
    }
}
