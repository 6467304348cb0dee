/*
 * Serializes a rectangular web opening using only the fields handled by the web opening base
 * surrogate; this type adds nothing to the stream. Instantiate supplies the rectangular instance
 * that the base ReadData fills.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamRectangularWebOpeningSurrogate : LorvaraCellBeamWebOpeningBaseSurrogate
    {
        public LorvaraCellBeamRectangularWebOpeningSurrogate() : base(typeof(LorvaraCellBeamRectangularWebOpening))
        {
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamRectangularWebOpening();
        }

        #region serialization methods

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraCellBeamRectangularWebOpening o = (LorvaraCellBeamRectangularWebOpening)graph;

            // All fields come from the base, so reading and writing stay symmetric as long as the
            // base does.
            base.ReadData(r, graph);

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellBeamRectangularWebOpening o = (LorvaraCellBeamRectangularWebOpening)graph;

            base.WriteData(w, graph);
        }

        #endregion
    }
}
