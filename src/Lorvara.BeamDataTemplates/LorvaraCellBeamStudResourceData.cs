using Lorvara.Core.Enums;
using System;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamStudResourceData
    {
        public LorvaraStudType Type;
        public double Diameter;
        public double Height;
        public double UltimateTensileStrength;
        /// <summary>
        /// Not set by the constructor, so this is null until assigned. The same applies to
        /// ZoneLengthsOverSpan.
        /// </summary>
        public double[] NumberInTroughOrGroup;
        public double DefaultSpacing;
        public double[] ZoneLengthsOverSpan;
        public double DefaultNumberInTroughOrGroup;

        /// <summary>
        /// Defaults are a standard stud, 19 diameter by 95 high, ultimate strength 500, spacing
        /// 150, one per trough or group.
        /// </summary>
        public LorvaraCellBeamStudResourceData()
        {
            Type = LorvaraStudType.Standard;
            Diameter = 19.0;
            Height = 95.0;
            UltimateTensileStrength = 500.0;
            DefaultSpacing = 150.0;
            DefaultNumberInTroughOrGroup = 1.0;
        }
    }
}
