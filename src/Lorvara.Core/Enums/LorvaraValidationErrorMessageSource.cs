/*
 * Groups validation messages under the section named in each label, valued 0 (SlabDetails) to 12
 * (Automation), with one display label per member.
 */
namespace Lorvara.Core.Enums
{
    using Lorvara.Core.Utility;
    using System.Web;

    /// <summary>
    /// The procedure which the validation should execute in that uses the validation results.
    /// </summary>
    public enum LorvaraValidationErrorMessageSource
    {
        /// <summary>
        /// Values follow declaration order with no explicit numbers, so reordering members changes
        /// every value stored or compared elsewhere.
        /// </summary>
        [LorvaraEnumStringValue("Slab Details")]
        SlabDetails, 
        [LorvaraEnumStringValue("Plan Details")]
        PlanDetails, 
        [LorvaraEnumStringValue("Beam Details")]
        BeamDetails, 
        [LorvaraEnumStringValue("Geometry Profile")]
        GeometryProfile,
        [LorvaraEnumStringValue("Floor/Roof Loading")]
        FloorRoofLoading, 
        [LorvaraEnumStringValue("Direct Loading")]
        DirectLoading, 
        [LorvaraEnumStringValue("Load Combinations")]
        LoadCombinations, 
        [LorvaraEnumStringValue("Web Openings")]
        WebOpenings,
        [LorvaraEnumStringValue("End Forces")]
        EndForces,
        [LorvaraEnumStringValue("Stud Arrangement")]
        StudArrangement,
        [LorvaraEnumStringValue("Restraint Details")]
        RestraintDetails, 
        [LorvaraEnumStringValue("Misc")]
        Misc,
        /// <summary>
        /// Automation is last at 12; members appended after it leave the earlier values unchanged.
        /// </summary>
        [LorvaraEnumStringValue("Automation")]
        Automation
    }
}
