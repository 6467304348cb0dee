/*
 * Shared surrogate for web opening types. The constructor takes the concrete type to handle, and
 * ReadData and WriteData cover only the Diameter and DistanceFromLeft that the base class holds.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamWebOpeningBaseSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamWebOpeningBaseSurrogate(System.Type T) : base(T) { }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraCellBeamWebOpeningBase WebOpening = (LorvaraCellBeamWebOpeningBase)graph;
            // The version is read first, then the two fields in the same order WriteData writes
            // them.
            ReadVersion(r);

            WebOpening.Diameter = r.ReadDouble("Diameter");
            WebOpening.DistanceFromLeft = r.ReadDouble("DistanceFromLeft");
            return WebOpening;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellBeamWebOpeningBase WebOpening = (LorvaraCellBeamWebOpeningBase)graph;
            w.Write(WebOpening.Diameter, "Diameter");
            w.Write(WebOpening.DistanceFromLeft, "DistanceFromLeft");
        }
    }
}
