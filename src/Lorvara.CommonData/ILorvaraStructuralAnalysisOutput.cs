using System.Collections.Generic;
using System;
using Lorvara.CommonData.Engine;
using Lorvara.CommonData.Output;
using Lorvara.Core.Model;

namespace Lorvara.CommonData
{
    /// <summary>
    /// Analysis results for one load case; the Int arrays are indexed by the analysis locations in
    /// Xi_Int_P.
    /// </summary>
    public interface ILorvaraStructuralAnalysisOutput
    {
        List<ILorvaraInputQuerySec> Sections { get; set; }
        List<SecAnaOut> AnaOuts { get; set; }
        string LoadcaseName { get; set; }
        int MaxMomentSecIndex { get; set; }
        double MaxMomSecLoc { get; set; }
        double MaxSecMom { get; set; }
        double Mcr { get; set; }
        double Ncr_Major { get; set; }
        double Ncr_Minor { get; set; }
        double[] Xi_Int_P { get; set; }
        double[] Mi_Int { get; set; }
        double[] Vi_Int { get; set; }
        double[] Pi_Int { get; set; }
        double[] Vi_Int_L { get; set; }
        double[] Pi_Int_L { get; set; }
        double[] Dxi_Int { get; set; }
        double[] Dyi_Int { get; set; }
        double[] Di_Int { get; set; }
        double[] phi { get; set; }
        double[] phi_dash { get; set; }
        double[] phi_dash_dash { get; set; }
        ILorvaraDistributedLoad[] uniformTorques { get; set; }
        ILorvaraPointLoad[] pointTorques { get; set; }
        double ImposedUDLLoad { get; set; }
        bool HasNormalStageNonUDLLoads { get; set; }

        /// <summary>
        /// Returns the index of section with the same lengthwise analysis location as the specified one
        /// </summary>
        /// <param name="xiP">The lengthwise analysis location to be searched</param>
        /// <returns>0 based index of the section with same lengthwise analysis location as specified; -1 if not found</returns>
        int IndexOf(double xiP);

        /// <summary>
        /// Gets structural analysis data at the specified location
        /// </summary>
        /// <param name="engModelData">The whole engineering data</param>
        /// <param name="xp">The location coordinate</param>
        /// <param name="AngleTheta">The angle</param>
        /// <returns>Structural analysis data for the specified location</returns>
        ILorvaraEngSecSA GetSAData(ILorvaraEngModelData engModelData, double xp, double AngleTheta, double equivalentCellLength);

        /// <summary>
        /// Gets SLS structural analysis data. The real structural analysis output data is not accessible.
        /// </summary>
        ILorvaraEngSecSA GetSLSSAData(ILorvaraEngModelData engModelData, double xp, double AngleTheta);

        /// <summary>
        /// Get the index of the cross-section in Xi-X coordinate which has the Maximum Moment.
        /// Although the structual analysis engine will run the analysis over a set of locations, the 
        /// cross-section for design purposes is in Xi-X coordinate.
        /// </summary>
        /// <param name="Xi_P">Array containing the section location for which the structural analysis is run.
        /// This array is a subset of Xi array which constains all the member design cross-section locations.</param>
        /// <param name="maxMomLocation">Max Moment Location in Xi-P coordinate</param>
        int FindMaxMomentSection(double[] Xi_P, double maxMomLocation);
    }
}
