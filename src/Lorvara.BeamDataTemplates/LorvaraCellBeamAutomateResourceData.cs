/*
 * Holds a beam automation flag, three option choices for diameter, depth and pitch, and plain
 * depth and clearance values as public fields.
 */
using Lorvara.Core.Enums;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamAutomateResourceData
    {
        public bool AutomatedStatus;
        public LorvaraCellBeamAutomateOptions AutomatedDiameterOption;
        public LorvaraCellBeamAutomateOptions AutomatedDepthOption;
        public LorvaraCellBeamAutomateOptions AutomatedPitchOption;
        public double Depth;
        public double Clearance;
    }
}
