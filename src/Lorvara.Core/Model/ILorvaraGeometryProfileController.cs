namespace Lorvara.Core.Model
{
    using System;
    using Lorvara.Core.Base;
    using Lorvara.Core.Enums;

    /// <summary>
    /// A beam Profile controller that represents a moveable assembled segments from the beginning of the beam to the end
    /// </summary>
    public interface ILorvaraGeometryProfile
    {
        /// <summary>
        /// The total span of the beam which represents both the startpoint and endpoint. 
        /// By default the value of this shows the total length of the profile
        /// </summary>
        double Span { get; set; }

        /// <summary>
        /// Choose if uniform beam spacing is used on the segments provided
        /// </summary>
        bool UniformSpacing { get; set; }
    }

    /// <summary>
    /// Length can only be read and Span is settable. The location queries return the section found
    /// at that point along the profile.
    /// </summary>
    public interface ILorvaraGeometryProfileController : ILorvaraGeometryProfile, ILorvaraObjectBase
    {
        double Length { get; }
        ILorvaraCrossSection GetCrossSectionAt(double location);
        ILorvaraCrossSection GetTopCrossSectionAt(double location);
        ILorvaraCrossSection GetBotCrossSectionAt(double location);
        double GetTopDepthAt(double location);
        double GetBotDepthAt(double location);
        /// <summary>
        /// Mass comes from the given density; LorvaraConstants.STEELDENSITY is 7850.
        /// </summary>
        double GetMass(double steelDensity);
        double GetMaxDepth();
    }
}
