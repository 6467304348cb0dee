/*
 * Adds unit fields (public id, standard flag, unit name, unit weight and unit depth) after the
 * shared concrete slab fields. There is no Instantiate override, and the slab type comes from the
 * caller, so the hollow-core and solid subclasses supply both the type and the instance.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamConcretePUSlabSurrogate : LorvaraCellBeamConcreteSlabSurrogate
    {
        public LorvaraCellBeamConcretePUSlabSurrogate(System.Type T) : base(T)
        {
        }
        #region serialization methods

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraPUConcreteSlab o = (LorvaraPUConcreteSlab)graph;

            base.ReadData(r, graph);

            // These five fields follow the base fields in the same order on both the read and
            // write sides.
            o.PublicId = r.ReadInt32("PublicId");
            o.Standard = r.ReadBoolean("Standard");
            o.UnitName = r.ReadString("UnitName");
            o.UnitWeight = r.ReadDouble("UnitWeight");
            o.UnitDepth = r.ReadDouble("UnitDepth");

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraPUConcreteSlab o = (LorvaraPUConcreteSlab)graph;

            base.WriteData(w, graph);

            w.Write(o.PublicId, "PublicId");
            w.Write(o.Standard, "Standard");
            w.Write(o.UnitName, "UnitName");
            w.Write(o.UnitWeight, "UnitWeight");
            w.Write(o.UnitDepth, "UnitDepth");
        }

        #endregion
    }
}
