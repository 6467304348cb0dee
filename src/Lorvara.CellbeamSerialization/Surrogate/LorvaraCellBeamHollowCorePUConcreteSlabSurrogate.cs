/*
 * Extends the unit slab layout with hollow-core cell geometry. The base surrogates first handle
 * the shared concrete fields and the unit fields, then eight more values follow, from Manufacturer
 * to ConcreteInfillWidth. Instantiate provides the hollow-core instance, and the constructor
 * passes the hollow-core type up the chain.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamHollowCorePUConcreteSlabSurrogate : LorvaraCellBeamConcretePUSlabSurrogate
    {
        public LorvaraCellBeamHollowCorePUConcreteSlabSurrogate() : base(typeof(LorvaraHollowCorePUConcreteSlab))
        {
        }

        #region serialization methods

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraHollowCorePUConcreteSlab();
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraHollowCorePUConcreteSlab o = (LorvaraHollowCorePUConcreteSlab)graph;

            base.ReadData(r, graph);

            // These eight reads mirror the WriteData sequence one for one, so any field added here
            // must be written at the same position there.
            o.Manufacturer = r.ReadString("Manufacturer");
            o.UnitBreadth = r.ReadDouble("UnitBreadth");
            o.CellBreadth = r.ReadDouble("CellBreadth");
            o.CellDepth = r.ReadDouble("CellDepth");
            o.CellPitch = r.ReadDouble("CellPitch");
            o.EndShearRes = r.ReadDouble("EndShearRes");
            o.CellEdgeDistance = r.ReadDouble("CellEdgeDistance");
            o.ConcreteInfillWidth = r.ReadDouble("ConcreteInfillWidth");

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraHollowCorePUConcreteSlab o = (LorvaraHollowCorePUConcreteSlab)graph;

            // The base call must come first, because ReadData reads the base fields before the
            // hollow-core fields.
            base.WriteData(w, graph);

            w.Write(o.Manufacturer, "Manufacturer");
            w.Write(o.UnitBreadth, "UnitBreadth");
            w.Write(o.CellBreadth, "CellBreadth");
            w.Write(o.CellDepth, "CellDepth");
            w.Write(o.CellPitch, "CellPitch");
            w.Write(o.EndShearRes, "EndShearRes");
            w.Write(o.CellEdgeDistance, "CellEdgeDistance");
            w.Write(o.ConcreteInfillWidth, "ConcreteInfillWidth");
        }

        #endregion
    }
}
