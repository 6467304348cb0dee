using System;
using Lorvara.CommonData.EngVariableTypes;
using Lorvara.CommonData.Output;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// Beam-wide engineering data; stud arrays are indexed by zone up to StudZoneNumber.
    /// </summary>
    public interface ILorvaraEngModelData : ILorvaraInputQueryService
    {
        int StudZoneNumber { get; }
        int[] StudNumberInZone { get; }
        double[] StudCapacity { get; }

        /// <summary>
        /// Array containing the distance of the end of the zone to the edge of the beam 
        /// </summary>
        double[] StudDistanceToZoneEnd { get; }

        double Dc { get; }

        /// <summary>
        /// Total number of studs in half span of the beam when the stud spacing is assmed smeared throughout        
        /// </summary>
        double StudTotalNumberSmeared { get; }

        /// <summary>
        /// Total number of studs in half span of the beam when the stud spacing is assmed smeared throughout. 
        /// This value is the same as m_DcComp
        /// </summary>
        int StudTotalNumber { get; }

        int nP { get; }
        int Nac { get; }
        double ShearConnectionDegree { get; }
        bool ShearDegEnoughForCompositeDesign { get; }
        LorvaraDoubleEngParam fu { get; }
        double VsupMin { get; }
        bool[] OpeningHasInfil { get; }
        bool MinShearEffectFlag { get; }
        bool MomentEffectFlag { get; }
        double MinShearMoment { get; }
        /// <summary>returns list of uniformly distributed torques for the beam</summary>
        ILorvaraDistributedLoad[] UniformTorques { get; set; }
        /// <summary>returns list of point torques for the beam</summary>
        ILorvaraPointLoad[] PointTorques { get; set; }

        /// <summary>
        /// Returns the peak twist angle and its second derivative between lx1 and lx2.
        /// </summary>
        void CalcMaxPhi(double lx1, double lx2, out double Phi_max, out double Phi_double_dash_max);
        LorvaraCheckCollectionOutputBag OutputCol { get; }
        /// <summary>
        /// Three section sets are exposed; AllSections is the full list, the others are subsets of
        /// it.
        /// </summary>
        ILorvaraEngSecData[] ExtendedOpeningSections { get; }
        ILorvaraEngSecData[] AllSections { get; }
        ILorvaraEngSecData[] ExtendedDefSections { get; }
        double hp { get; set; }
        bool IsTopFlangeRestrained { get; set; }
        double FactoredPCUnitWeight { get; set; }
        double MaxImposedMoment { get; set; }
        string MainLoadCaseName { get; set; }
        bool CompositeDesignCollection { get; }
        LorvaraCellBeamUsageMode UsageMode { get; set; }
        ILorvaraCellEngineAutomationInterface AutomationInterface { get; set; }
        LorvaraDoubleEngParam fcu { get; }
        LorvaraDoubleEngParam fck { get; }
        LorvaraCheckCollectionOutputBag IOutputCol { get; }
        double MaxMomentLocation { get; }
        bool IsDeckTrap { get; }
        double MeanTroughWidth { get; }
        LorvaraWebOpeningType[] OpeningType { get; }
        LorvaraCellBeamWebOpeningInfilType[] OpeningInfilType { get; }
        double[] Beffs { get; }
        double[] OpeningSecLocations { get; }
        bool[] SecHasOpening { get; }

        /// <summary>
        /// Returns some key effectiver area parameters in case of USF composite beam
        /// </summary>
        void CalcFENVAVIAEffectiveAreaParam(out double hc, out double b_e, out double hc_max, out double h_ceff1, out double h_ceff2);
        bool IsBeamBehaveComposite();
        ILorvaraEngSecData MaxCrosssection { get; }
        ILorvaraEngSecData MaxOpeningCrosssection { get; set; }
        /// <summary>
        /// Looks up the opening section at location xi.
        /// </summary>
        ILorvaraEngSecData OpeningSecAt(double xi);
        double SlabMeanAlpha { get; }
    }
}
