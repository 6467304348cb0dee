using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// Interface for various pure calculation methods in CellEngine. These methods were used to be
    /// protected or private in CellEngine but were changed to be public to allow unit-testing
    /// </summary>
    public interface ILorvaraCellEngineHiltiArrangementCheck
    {
        /// <summary>
        /// Calculates Hilti Anchor
        /// </summary>
        /// <param name="DPside1">DP side 1 flag</param>
        /// <param name="DPside2">DP side 2 flag</param>
        /// <param name="slabType">Slab type</param>
        /// <param name="numZones">Number of zones</param>
        /// <param name="studSpacings">each zone's stud spacing</param>
        /// <param name="slabDepth">Slab depth</param>
        /// <param name="bt">Width of top flange</param>
        /// <param name="deck_Name">Deck name</param>
        /// <param name="wcr">distance along flange to the first row of studs</param>
        /// <param name="st">Transverse stud spacing</param>
        /// <param name="wtr">Width of trough</param>
        /// <param name="NoTs">Number of transverse staggerd rows of studs</param>
        /// <param name="trSw">Trough width</param>
        /// <param name="TrDi">Trough depth</param>
        /// <param name="hp">Total height from top of beam to top face of mesh</param>
        /// <param name="NoPT">Number of stud in a transverse row pitch</param>
        /// <param name="passedZones">An output which contains number of zones which fulfilled Hilti Anchor</param>
        /// <param name="FAIL_HILTI">Output indicator which indicates whether any zones failed Hilti Anchor</param>
        /// <returns>Returns true if no errors happened, false when error happened</returns>
        bool Process(bool DPside1, bool DPside2, LorvaraSlabType slabType, int numZones, double[] studSpacings,
            double slabDepth, double bt, string deck_Name, double wcr, double st, double wtr, double NoTs,
            double trSw, double TrDi, double hp, double[] NoPT, ref bool[] passedZones, ref bool FAIL_HILTI);
    }
}
