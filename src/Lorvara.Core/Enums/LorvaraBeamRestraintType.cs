namespace Lorvara.Core.Enums
{
    /// <summary>
    /// Restraint of a flange (top, bottom) or of the beam's twist (axial): none, full along the
    /// span, or at discrete points; each stands under the several names the callers give it.
    /// </summary>
    public enum LorvaraBeamRestraintType
    {
        Invalid = -1,
        None = 0, Off = None, Free = None,
        Full = 1, FullRestraint = Full, FullyRestrained = Full, Restrained = Full, Fixed = Full, Built_InUpward = Full,
        Partial = 2, Discrete = Partial, UserDefinied = Partial, Built_InLateral = Partial,
        Fork = 3,
        /// <summary>
        /// Restraints whose effective length factors the user set; the file update leaves them.
        /// </summary>
        NonDefault = 4
    }
}
