/*
 * Carries the input values for one queried section of the profile as settable properties,
 * implementing ILorvaraInputQuerySec. The constructor sets only Xi and Type. Every other value
 * stays at its default until the caller fills it, and no property is computed from another.
 */
using System;
using Lorvara.CommonData.Enum;
using Lorvara.CommonData.Engine;
using Lorvara.Core.Enums;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    public class LorvaraProfileSection : ILorvaraInputQuerySec
    {
         /// <summary>
         /// Nothing here checks the arguments, so any value and type are accepted.
         /// </summary>
         public LorvaraProfileSection(double xi, LorvaraSecType t)
        {
            Xi = xi;
            Type = t;
        }

        public LorvaraSecType Type { get;set;}
        /// <summary>
        /// The HasOpening, HasInfilStiff, HasRingStiff and HasHorizStiff flags and WebOpeningType
        /// are separate properties, not read from Opening. Whoever fills this object must keep them
        /// consistent with it.
        /// </summary>
        public LorvaraCellBeamWebOpeningBase Opening { get; set; }

        public SteelGrade BotSecGradeName { get; set; }
        public SteelGrade TopSecGradeName { get; set; }
        public SteelGrade InfilStiffGradeName { get; set; }
        public SteelGrade RingStiffGradeName { get; set; }
        public Double twt { get; set; }
        public Double twb { get; set; }
        

        public Double Xi { get; set; }
        public Double Yi { get; set; }
        public Double CellDepth { get; set; }
        public Double CellLength { get; set; }
        public bool HasOpening {get;set;}
        public bool HasInfilStiff {get;set;}
        public LorvaraCellBeamWebOpeningInfilType InfilType{get;set;}
        public bool HasRingStiff {get;set;}
        public LorvaraWebOpeningType WebOpeningType {get;set;}

        public double tft { get; set; }
        public double bt { get; set; }
        public double bb { get; set; }
        public double tfb { get; set; }
        public double rrb { get; set; }
        public double rrt { get; set; }
        public double ht  { get; set; }
        public double h  { get; set; }
        public double hb  { get; set; }

        public double InfilStiffThk { get; set; }
        public double ProfileLargestDepth  { get; set; }
        
        public Double BotDepthAtDeepestSection  { get; set; }
        public Double TopDepthAtDeepestSection  { get; set; }

        public double RingStiffThk { get; set; }
        public double RingStiffWidth { get; set; }
        public bool HasHorizStiff { get; set; }
        public int TopHorizAppliedSides { get; set; }

        public int BotHorizAppliedSides { get; set; }
        /// <summary>
        /// Index and LocalIndex are stored as given; this class does not relate them to each other
        /// or to any position value.
        /// </summary>
        public int Index { get; set; }
        public int LocalIndex { get; set; }

        public double AngleTheta { get; set; }
        public double AngleThetaT { get; set; }
        public double AngleThetaB { get; set; }

        public double BotHorizStiffWidth { get; set; }
        public double TopHorizStiffWidth { get; set; }
        public SteelGrade HorizStiffGrade { get; set; }
        public double TopHorizStiffThk { get; set; }
        public double BotHorizStiffThk { get; set; }

        public double Xi_P { get; set; }

        public bool IsEndSection { get; set; }

        public bool IsPlateBeamSolidSec { get; set; }
    }
}
