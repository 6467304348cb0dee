namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Restraint type, restraint points and default spacing (m) of the top flange, the bottom
    /// flange and the axial direction. The last entry of each points array holds the end factor.
    /// </summary>
    class LorvaraCbxBeamRestraint
    {
        internal LorvaraCbxRestraintType TopRestraintType;
        internal LorvaraCbxRestraintType BottomRestraintType;
        internal LorvaraCbxRestraintType AxialRestraintType;
        internal LorvaraCbxBeamRestraintInfo[] TopRestraintsInfo;
        internal LorvaraCbxBeamRestraintInfo[] BottomRestraintsInfo;
        internal LorvaraCbxBeamRestraintInfo[] AxialRestraintsInfo;
        internal float TopDefaultSpacing;
        internal float BottomDefaultSpacing;
        internal float AxialDefaultSpacing;
    }
}
