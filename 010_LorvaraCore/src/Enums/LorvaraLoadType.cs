namespace Lorvara.Core.Enums
{
    /// <summary>
    /// UnDefined is -1, outside the range of real load types.
    /// </summary>
    public enum LorvaraLoadType
    {
        Force, Moment, Torque, UnDefined = -1
        , Point = Force
        , Uniform = Force
        , CharacteristicValue = Force, DesignValue = Moment, DirectLoad = Force
        , External = Force
    }
}
