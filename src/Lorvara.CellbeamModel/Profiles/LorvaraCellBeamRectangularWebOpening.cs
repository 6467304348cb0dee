/*
 * Models a rectangular web opening that reports no stiffeners of any kind.
 */
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    public class LorvaraCellBeamRectangularWebOpening : LorvaraCellBeamWebOpeningBase
    {
        public LorvaraCellBeamRectangularWebOpening()
        {
        }

        public override LorvaraWebOpeningType Type
        {
            get { return LorvaraWebOpeningType.Rectangular; }
        }

        public override bool HasInfillStiff()
        {
            return false;
        }
        public override bool HasRingStiff()
        {
            return false;
        }

        public override bool HasHorizStiff()
        {
            return false;
        }

        public override bool IsAutoInfil()
        {
            return false;
        }

        #region Implementation of ILorvaraOpening

        /// <summary>
        /// Stored independently: unlike on the circular opening, setting Diameter leaves Length
        /// unchanged, and the base LeftEdge and RightEdge follow Length alone.
        /// </summary>
        public override double Diameter { get; set; }
        public override double Length { get; set; }

        #endregion
    }
}
