/*
 * Serializes a solid unit slab that has no fields of its own. Everything it stores is the shared
 * concrete slab fields and the unit fields from the base surrogates. Instantiate provides the
 * solid instance that those base methods fill.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamSolidPUConcreteSlabSurrogate : LorvaraCellBeamConcretePUSlabSurrogate
    {
        public LorvaraCellBeamSolidPUConcreteSlabSurrogate() : base(typeof(LorvaraSolidPUConcreteSlab))
        {
        }

        #region serialization methods

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraSolidPUConcreteSlab();
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraSolidPUConcreteSlab o = (LorvaraSolidPUConcreteSlab)graph;

            // The base read covers every field, so nothing is read after it.
            base.ReadData(r, graph);

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraSolidPUConcreteSlab o = (LorvaraSolidPUConcreteSlab)graph;

            base.WriteData(w, graph);         
        }

        #endregion
    }
}
