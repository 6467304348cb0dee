/*
 * Contracts for beam restraint data and for automation settings. Restraints are kept per position,
 * top, bottom and axial, each as a restraint type plus an array of LorvaraRestraintData, with a
 * count getter and an indexed distance getter for each array.
 */
namespace Lorvara.Core.Model
{
    using Lorvara.Core.Enums;

    public interface ILorvaraBeamRestraintDetailsBase
    {
        LorvaraBeamRestraintType BottomType { get; set; }
        LorvaraBeamRestraintType TopType { get; set; }
        LorvaraRestraintData[] Top { get; set; }
        LorvaraRestraintData[] Bottom { get; set; }
        LorvaraBeamRestraintType AxialType { get; set; }
        LorvaraRestraintData[] Axial { get; set; }

        int GetTopRestraintsNo();
        int GetBotRestraintsNo();
        int GetAxialRestraintsNo();
        /// <summary>
        /// Each distance getter pairs with the count getter of the same position, taking an index
        /// into that position's entries.
        /// </summary>
        double GetTopResraintLHSDistance(int i);
        double GetBottomResraintLHSDistance(int i);
        double GetAxialResraintLHSDistance(int i);
    }

    /// <summary>
    /// The limit unity factors and Optimize are read-only here, while the two mode flags can be
    /// switched by callers.
    /// </summary>
    public interface ILorvaraCellEngineAutomationInterface
    {
        bool ConcreteShearAnalysisMode { get; set; }
        bool RemoveInfilMode { get; set; }
        double HorizShearLimitUnityFactor { get; }
        double DynamicLimitUnityFactor { get; }
        double MomentShearInteractionLimitUnityFactor { get; }
        double VerticalShearLimitUnityFactor { get; }
        double WebPostLimitUnityFactor { get; }
        double DeflectionLimitUnityFactor { get; }
        double StressLimitUnityFactor { get; }
        bool Optimize { get; }
        /// <summary>
        /// Both depths are passed by ref, so an implementation can read and overwrite the caller's
        /// top and bottom values.
        /// </summary>
        void GetTeeSectionMaxDepths(ref double h1T, ref double h1B); 
    }
}
