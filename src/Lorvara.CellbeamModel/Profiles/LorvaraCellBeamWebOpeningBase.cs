/*
 * Base for web openings placed by their centre, DistanceFromLeft, with the size and stiffener
 * queries left to each subtype.
 */
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    [LorvaraObjectVersion("1.0", "")]
    public abstract class LorvaraCellBeamWebOpeningBase : LorvaraObjectBase, ILorvaraOpening
    {
        public double DistanceFromLeft { get; set; }

        /// <summary>
        /// The edges sit half the Length either side of the centre: Length 600 at 2000 gives
        /// LeftEdge 1700 and RightEdge 2300.
        /// </summary>
        public double LeftEdge
        {
            get { return DistanceFromLeft - Length / 2; }
        }

        public double RightEdge
        {
            get { return DistanceFromLeft + Length / 2; }
        }

        public virtual LorvaraWebOpeningType Type
        {
            get { return LorvaraWebOpeningType.None; }
        }

        public abstract double Diameter { get; set; }

        public abstract double Length { get; set; }

        public abstract bool HasInfillStiff();

        public abstract bool HasRingStiff(); 

        public abstract bool HasHorizStiff();

        public abstract bool IsAutoInfil();
    }
}
