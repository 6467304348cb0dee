using System;
using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// Eurocode design code; adds stud resistances, shear degree limits and fire reduction factors.
    /// </summary>
    public interface ILorvaraEC : ILorvaraDesignCodeBase
    {
        double ETA { get; set; }

        /// <summary>
        /// Temperature constants used for fire checks at the top flange.
        /// </summary>
        double CONCRETETEMPOFTOPFLANGE { get; }
        double STUDTEMPOFTOPFLANGE { get; }

        /// <summary>EC4 8.8.1 </summary>
        /// <param name="d">Diameter of the stud shank</param>
        /// <param name="fu">Ultimate tensile strength of the stud</param>
        /// <param name="gamaV">Partial Safety factor</param>
        /// <returns>Calculated stud capacity</returns>
        double CalcStudResistanceFromStudShearFailure(double d, double fu, double gamaV);

        /// <summary>EC4 8.8.2 </summary>
        /// <param name="d">Diameter of the stud shank</param>
        /// <param name="h">Overall height of stud</param>
        /// <param name="fck">Characteristic compressive cylinder strength</param>
        /// <param name="Ecm">Mean value of the modulus of elasticity</param>
        /// <param name="gamaV">Partial safety factor</param>
        /// <returns>Calculated stud capacity</returns>
        double CalcStudResistanceFromConcreteFailure(double d, double h, double fck, double Ecm, double gamaV);

        /// <summary>Calculates the SHEAR DEGREE LIMIT according to Eurocode 10 70-90 clause 3.3.3.2 (OCT91)</summary>
        /// <param name="Le"> is the width of the room cell being considered</param>
        /// <param name="UDLImposedLessEqual9"> definition at LorvaraPointLoad::UDLImposedLessEqual9</param>
        /// <param name="hasNormalStageFactoredDirectLoads"> definition at LorvaraPointLoad::HasNormalStageFactoredDirectLoads</param>
        /// <param name="proppedBeam"> definition at ILorvaraDasaProject::PropedBeam</param>
        /// <param name="failed"> returns wheter the calculation failed to pass</param>
        double CalcShearDegreeLimitV10(double Le,
                                       bool UDLImposedLessEqual9,
                                       bool hasNormalStageFactoredDirectLoads,
                                       bool proppedBeam,
                                       double studDia,
                                       double studHeight,
                                       bool isKmodForStudCapApplicable,
                                       double fy,
                                       double topFlangeArea,
                                       double botFlangeArea,
                                       LorvaraSlabType slabType,
                                       out bool failed);


        /// <summary>Calculates shear degree limit according to P405 - P07-0142 Calculation of Shear Degree Limit. Clause 4.5.4</summary>
        /// <param name="Le"> is the width of the room cell being considered</param>
        /// <param name="imposedUDLLoad"> imposed but not factored UDLs</param>
        /// <param name="hasNormalStageNonUDLLoads"> normal work cases loads with non UDL</param>
        /// <param name="imposedMomentRatio"> ratio of imposedUDLLoad / factoredMoment</param>
        /// <param name="utilisationRatio"> ratio of Rsc/factoredMoment</param>
        /// <param name="ductileStuds"> flag that indicates stud ductility </param>
        /// <param name="proppedBeam"> definition at ILorvaraDasaProject::PropedBeam</param>
        /// <param name="isRT1656Applicable"> flag indicates applicability of RT1656 </param>
        /// <param name="isRT1656HigherSlipApplicable"> flag indicates applicability of RT1656 </param>
        /// <param name="fy"> ultimate strength of stud </param>
        /// <param name="studDia"> is the stud length </param>
        /// <param name="studHeight"> is the stud height </param>
        /// <param name="topFlangeArea"> is the top gross area of steel flange </param>
        /// <param name="botFlangeArea"> is the bot gross area of steel flange </param>
        /// <param name="qualifyAsCellbeam"> flag to indicate if cell beam </param>
        /// <param name="slabType"> LorvaraSlabType enum for the slab type </param>
        /// <param name="failed"> returns wheter the calculation failed to pass</param>
        double CalcShearDegreeLimitP405(double Le,
                                  double imposedUDLLoad,
                                  bool hasNormalStageNonUDLLoads,
                                  double imposedMomentRatio,
                                  double utilisationRatio,
                                  bool ductileStuds,
                                  bool proppedBeam,
                                  bool isRT1656Applicable,
                                  bool isRT1656HigherSlipApplicable,
                                  double fy,
                                  double studDia,
                                  double studHeight,
                                  double topFlangeArea,
                                  double botFlangeArea,
                                  bool qualifyAsCellbeam,
                                  LorvaraSlabType slabType,
                                  out bool failed);

        /// <summary>EC4 A.B.5 </summary>
        /// <param name="temperature">The temperature of the steel</param>
        /// <returns>Modification factor for strength of steel</returns>
        double Ktheta(double temperature);

        /// <summary>EC4 A.B.3 </summary>
        /// <param name="t">Ttemperature of concrete</param>
        /// <param name="fck_fire">The compressive cylinder strength</param>
        /// <param name="fck">Cylinder strength of concrete</param>
        /// <returns>Modification factor for elastic modulus of concrete</returns>
        double Kecm(double t, double fck_fire, double fck);

        /// <summary>Calculates maximum compressive capacity of a strut in a concrete slab.
        /// The cap should not be less than 2.5fcd but can be less than 4fcd.
        /// </summary>
        /// <param name="concreteType">Enum of concrete type (We are only concerned with normal weight concrete)</param>
        /// <param name="conDryDensity">Weight of concrete. Needed only for reduced heavy weight concrete</param>
        /// <param name="fck">Cylinder Cube Strength of Concrete</param>
        /// <param name="theta">Averaging temperature of filled reinforced concrete slab in the composite area
        /// of reinforced concrete slab and/or a web aperture (ISOTC 171 Art 5.12.4.2)</param>
        /// <param name="fcd">Reduced concrete design cylinder cube strength</param>
        /// <param name="v">Concrete strength reduction factor</param>
        /// <returns>Maximum compressive capacity of a strut in a concrete slab</returns>
        double GetStrutCompressionCap(LorvaraConcreteType concreteType, double conDryDensity, double fck,
            double theta, ref double fcd, ref double v);
    }
}
