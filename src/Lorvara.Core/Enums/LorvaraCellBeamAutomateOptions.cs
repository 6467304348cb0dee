namespace Lorvara.Core.Enums
{
    /// <summary>
    /// How the design automation may change a depth, cell diameter or cell pitch.
    /// </summary>
    public enum LorvaraCellBeamAutomateOptions
    {
        NotAutomated = 0, AutomateNone = NotAutomated, NoAutomation = NotAutomated,
        MinimumOnly = 1, AutomateMin = MinimumOnly,
        MaximumOnly = 2, AutomateMax = MaximumOnly,
        FixedPoint = 3, AutomateFixed = FixedPoint,
        Auto = NotAutomated,
        Restricted = MaximumOnly,
        Limited = MinimumOnly,
        Both = FixedPoint,
        MaxWeb = 8,
        MinEdge = 9,
        ChangeInMultiplesOf = FixedPoint
    }
}
