/*
 * Serializes a curved geometry profile controller as the single-segment profile fields from the
 * base surrogate, followed by one Radius value.
 */
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamCurvedGeometryProfileSurrogate : LorvaraCellBeamSingleSegmentGeometryProfileSurrogate
    {
        public LorvaraCellBeamCurvedGeometryProfileSurrogate() : base(typeof(LorvaraCellBeamCurvedGeometryProfileController))
        {
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamCurvedGeometryProfileController();
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraCellBeamCurvedGeometryProfileController o = (LorvaraCellBeamCurvedGeometryProfileController)graph;

            base.ReadData(r, graph);

            // Radius is assigned while CallUpdate is false. CallUpdate is then set to true
            // whatever its earlier value, so the controller always leaves ReadData with CallUpdate
            // enabled.
            o.CallUpdate = false;
            o.Radius = r.ReadDouble("Radius");
            o.CallUpdate = true;

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellBeamCurvedGeometryProfileController o = (LorvaraCellBeamCurvedGeometryProfileController)graph;

            base.WriteData(w, o);

            w.Write(o.Radius, "Radius");
        }
    }
}
