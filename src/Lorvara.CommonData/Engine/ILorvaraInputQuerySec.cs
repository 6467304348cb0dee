/*
 * Declares the properties of one beam section, including steel grades, plate thicknesses and
 * widths, depths, angles, opening and stiffener flags, and a section type. Every member can be
 * both read and written, so code holding a section can change its values in place.
 * ILorvaraInputQueryService hands these out through At and InputSections, and ReBuildAnaModel on
 * the analysis interface takes an array of them.
 */
using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    public interface ILorvaraInputQuerySec
    {
        /// <summary>
        /// There are four SteelGrade properties here, each set on its own; HorizStiffGrade further
        /// down is a fifth.
        /// </summary>
        SteelGrade BotSecGradeName { get; set; }
        SteelGrade TopSecGradeName { get; set; }
        SteelGrade InfilStiffGradeName { get; set; }
        SteelGrade RingStiffGradeName { get; set; }

        double twt { get; set; }
        double twb { get; set; }
        double Xi { get; set; }
        double CellDepth { get; set; }
        double CellLength { get; set; }


        bool HasOpening { get; set; }
        bool HasInfilStiff { get; set; }
        LorvaraCellBeamWebOpeningInfilType InfilType { get; set; }
        bool HasRingStiff { get; set; }
        LorvaraWebOpeningType WebOpeningType { get; set; }


        double tft { get; set; }
        double bt { get; set; }
        double bb { get; set; }
        double tfb { get; set; }
        double rrb { get; set; }
        double rrt { get; set; }
        double ht { get; set; }
        double h { get; set; }
        double hb { get; set; }

        double InfilStiffThk { get; set; }
        double ProfileLargestDepth { get; set; }
        double BotDepthAtDeepestSection { get; set; }
        double TopDepthAtDeepestSection { get; set; }

        double RingStiffThk { get; set; }
        double RingStiffWidth { get; set; }


        bool HasHorizStiff { get; set; }
        int TopHorizAppliedSides { get; set; }
        int BotHorizAppliedSides { get; set; }

        int Index { get; set; }
        int LocalIndex { get; set; }
        double AngleTheta { get; set; }
        double AngleThetaT { get; set; }
        double AngleThetaB { get; set; }

        double BotHorizStiffWidth { get; set; }
        double TopHorizStiffWidth { get; set; }
        SteelGrade HorizStiffGrade { get; set; }
        double TopHorizStiffThk { get; set; }
        double BotHorizStiffThk { get; set; }

        double Xi_P { get; set; }
        double Yi { get; set; }

        bool IsEndSection { get; set; }
        bool IsPlateBeamSolidSec { get; set; }
        /// <summary>
        /// This is the only LorvaraSecType member, and it is written fully qualified because this
        /// file does not import that namespace. The enum's aliases share values, so a section set
        /// to SuppSec reads back as LeftSupport, and a test against either name matches both.
        /// </summary>
        Lorvara.CommonData.Enum.LorvaraSecType Type { get; set; }

    }
}
