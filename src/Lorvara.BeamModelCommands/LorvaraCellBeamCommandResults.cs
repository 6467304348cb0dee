/*
 * Records which model data group a command changed, plus any other groups it also affected.
 */
using System.Collections.Generic;

namespace Lorvara.BeamModelCommands.ModelCommands
{
    public class LorvaraCellBeamCommandResults
    {
        public LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups myDataGroup, params LorvaraCellBeamModelDataGroups[] additionalAffectedData)
        {
            DataGroup = myDataGroup;
            OtherAffectedGroups = new List<LorvaraCellBeamModelDataGroups>();
            // Copies the params array into a new list, so calling with no extra groups gives an
            // empty list.
            OtherAffectedGroups.AddRange(additionalAffectedData);
        }
        public LorvaraCellBeamModelDataGroups DataGroup { get; set; }
        public List<LorvaraCellBeamModelDataGroups> OtherAffectedGroups { get; set; }
    }
}
