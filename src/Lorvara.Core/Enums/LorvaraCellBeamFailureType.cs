/*
 * Failure and check modes reported for a cell beam, most carrying a display label through
 * LorvaraEnumStringValue. The underscore-style and older aliases map onto the same values, so
 * parsing either spelling gives one value.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    public enum LorvaraCellBeamFailureType
    {
        /// <summary>
        /// Values are implicit, from VerticalShear at 0 up to LongitudinalSlabShear at 15, so
        /// inserting a member shifts every later value.
        /// </summary>
        [LorvaraEnumStringValue("Vertical Shear")]
        VerticalShear,
        [LorvaraEnumStringValue("Horizontal Shear")]
        HorizontalShear,
        [LorvaraEnumStringValue("Moment Shear Interaction")]
        MomentShearInteraction,
        [LorvaraEnumStringValue("Web Post Buckling")]
        WebPostBuckling,
        [LorvaraEnumStringValue("Vierendeel Bending")]
        VierendeelBending,
        [LorvaraEnumStringValue("Concrete Shear")]
        ConcreteShear,
        [LorvaraEnumStringValue("Lateral Torsional Buckling")]
        LateralTorsionalBuckling,
        /// <summary>
        /// The label carries the unit, hertz, for this check's value, as the next label does with
        /// millimetres.
        /// </summary>
        [LorvaraEnumStringValue("Vibration (Hz)")]
        Vibration,
        [LorvaraEnumStringValue("Imposed Deflection (mm)")]
        ImposedDeflection,
        /// <summary>
        /// Stress (9) has no display string, unlike the members around it.
        /// </summary>
        Stress,
        [LorvaraEnumStringValue("Steel Stress - TOP")]
        SteelTopStress,
        [LorvaraEnumStringValue("Steel Stress - BTM")]
        SteelBotStress,
        [LorvaraEnumStringValue("Concrete Stress")]
        ConcreteStress,
        [LorvaraEnumStringValue("Combined Torsion and LTB")]
        LTB_Torsion,
        [LorvaraEnumStringValue("Combined Bending and Torsion")]
        MV_Torsion,
        [LorvaraEnumStringValue("Longitudinal Shear in Slab")]
        LongitudinalSlabShear,
        /// <summary>
        /// Unknown is fixed at -1, outside the 0 to 15 range of the real modes; the aliases after
        /// it reuse those values, e.g. MVInteraction is 2 and Top_Flange_Stress is 10.
        /// </summary>
        Unknown = -1
        , Vertical_Shear = VerticalShear, Horizontal_Shear = HorizontalShear, Web_Post_Buckling = WebPostBuckling
        , Vierendeel_Bending = VierendeelBending, Concrete_Shear = ConcreteShear, Lateral_Torsional_Buckling = LateralTorsionalBuckling, Imposed_Deflection = ImposedDeflection
        , Longitudial_Shear = LongitudinalSlabShear, MVInteraction = MomentShearInteraction, Top_Flange_Stress = SteelTopStress, Bottom_Flange_Stress = SteelBotStress
        , Concrete_Stress_Deck = ConcreteStress
    }
}
