namespace Lorvara.Core.Enums
{
    /// <summary>
    /// The design situation a load applies to.
    /// </summary>
    public enum LorvaraDesignSituation
    {
        Construction, Normal, Fire
    }
}
