/*
 * Models a round web opening whose Length is just another view of its Diameter. It has optional
 * ring and infill stiffeners, and whether each is present is read from whether its object is set.
 */
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    public class LorvaraCellBeamCircularWebOpening : LorvaraCellBeamWebOpeningBase
    {
        public override double Diameter { get; set; }

        /// <summary>
        /// Reads and writes go to Diameter, so the base LeftEdge and RightEdge lie half a diameter
        /// either side of the centre. Diameter 400 at DistanceFromLeft 1000 gives edges 800 and
        /// 1200.
        /// </summary>
        public override double Length
        {
            get { return Diameter; }
            set { Diameter = value; }
        }

        public LorvaraCellBeamRingStiff RingStiff { get; set; }

        public LorvaraCellBeamInfilStiff InfilStiff { get; set; }

        public bool AutoInfilStiff { get; set; }

        public override LorvaraWebOpeningType Type
        {
            get
            {
                return LorvaraWebOpeningType.Circular;
            }
        }

        public override bool HasInfillStiff()
        {
            if (InfilStiff != null)
                return true;
            return false;
        }
        public override bool HasHorizStiff()
        {
            return false;
        }
        public override bool HasRingStiff()
        {
            if (RingStiff != null)
                return true;
            return false;
        }


        public override bool IsAutoInfil()
        {
            return AutoInfilStiff;
        }

        /// <summary>
        /// Only existing stiffeners are updated. If RingStiff or InfilStiff is null, the matching
        /// sizes are dropped and no stiffener is created.
        /// </summary>
        public void UpdateData(double location, double diameter, double infilStiffThk, SteelGrade infilStiffGrade, double ringStiffWidth, 
            double ringStiffThk, SteelGrade ringStiffGrade)
        {
            Diameter = diameter;
            DistanceFromLeft = location;

            if (HasRingStiff())
            {
                RingStiff.Width = ringStiffWidth;
                RingStiff.Thickness = ringStiffThk;
            }

            if (HasInfillStiff())
            {
                InfilStiff.Thickness = infilStiffThk;
            }
        }
    }
}
