/*
 * Serializes a steel grade as its name and its Py value. It implements the surrogate interface
 * directly rather than through the cell beam base classes, so no version string is read. Read
 * creates an instance and fills it through ReadDirect, and Write simply forwards to WriteDirect.
 */
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;
using Lorvara.Serialization.Surrogates;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamGradeSurrogate : LorvaraSerializationSurrogateBase, ILorvaraSerializationSurrogate
    {
        public LorvaraCellBeamGradeSurrogate() : base(typeof(SteelGrade))
        {

        }
        public object Instantiate(ILorvaraReader reader)
        {
            return new SteelGrade();
        }

        public object Read(ILorvaraReader reader)
        {
            object o = Instantiate(reader);
            o = ReadDirect(reader, o);
            return o;
        }

        public void Write(ILorvaraWriter writer, object graph)
        {
            WriteDirect(writer, graph);
        }

        public object ReadDirect(ILorvaraReader r, object graph)
        {
            SteelGrade o = (SteelGrade)graph;
            // GradeName comes first, then Py, and WriteDirect writes them in the same order.
            o.GradeName = r.ReadString("GradeName");
            o.Py = r.ReadDouble("Py");
            return o;
        }

        public void WriteDirect(ILorvaraWriter w, object graph)
        {
            SteelGrade o = (SteelGrade)graph;
            w.Write(o.GradeName, "GradeName");
            w.Write(o.Py, "Py");
        }
    }
}
