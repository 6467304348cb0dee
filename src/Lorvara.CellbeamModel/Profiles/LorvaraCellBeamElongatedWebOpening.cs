/*
 * Models an elongated web opening spanning two or three cells, with Diameter and Length stored
 * independently and an optional horizontal stiffener. It reports no ring or infill stiffener.
 */
using System;
using System.Linq.Expressions;
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamElongatedWebOpening : LorvaraCellBeamWebOpeningBase
    {
        /// <summary>
        /// Defaults to the two-cell form.
        /// </summary>
        public LorvaraCellBeamElongatedWebOpening()
            : this(LorvaraElongatationType.TwoCells)
        {
        }

        public LorvaraCellBeamElongatedWebOpening(LorvaraElongatationType elongatationType)
        {
            ElongatationType = elongatationType;
        }

        public LorvaraCellBeamHorizStiff HorizStiff { get; set; }

        public LorvaraElongatationType ElongatationType { get; set; }

        public override double Diameter { get; set; }

        public override double Length { get; set; }

        public enum LorvaraElongatationType
        {
            TwoCells,
            ThreeCells
        }

        public override LorvaraWebOpeningType Type
        {
            get
            {
                // Any value other than TwoCells, including ThreeCells, maps to the three-cell
                // opening type.
                switch (ElongatationType)
                {
                    case LorvaraElongatationType.TwoCells:  return LorvaraWebOpeningType.TwoCellsElongated;
                    default:                            return LorvaraWebOpeningType.ThreeCellsElongated;
                }
            }
        }

        /// <summary>
        /// True only when a plate on at least one face has both dimensions nonzero and is applied
        /// to a positive number of sides. For example, a 150x10 top plate with TopAppliedSides 0
        /// and a None bottom plate gives false.
        /// </summary>
        public override bool HasHorizStiff()
        {
            if (HorizStiff == null) return false;
            if ((!HorizStiff.TopPlate.IsNone && HorizStiff.TopAppliedSides > 0)
                || (!HorizStiff.BtmPlate.IsNone && HorizStiff.BtmAppliedSides > 0))
            {
                return true;
            }
            return false;
        }
        public override bool HasInfillStiff()
        {
            return false;
        }
        public override bool HasRingStiff()
        {
            return false;
        }
        public override bool IsAutoInfil()
        {
            return false;
        }
    }
}
