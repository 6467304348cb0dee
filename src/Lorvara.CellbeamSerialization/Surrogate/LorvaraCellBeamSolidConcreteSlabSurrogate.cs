/*
 * Handles serialization of a solid concrete slab, registered against LorvaraConcreteSlabBase
 * itself. Instantiate creates that base type, and reading and writing are handed entirely to the
 * concrete-slab base surrogate, which defines every stored field.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamSolidConcreteSlabSurrogate : LorvaraCellBeamConcreteSlabSurrogate
   {
      public LorvaraCellBeamSolidConcreteSlabSurrogate() :
         base(typeof(LorvaraConcreteSlabBase))
      {
      }

      public override object Instantiate(ILorvaraReader reader)
      {
         return new LorvaraConcreteSlabBase();
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {
         LorvaraConcreteSlabBase slab = (LorvaraConcreteSlabBase)graph;

         base.ReadData(r, graph);

         return slab;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         LorvaraConcreteSlabBase slab = (LorvaraConcreteSlabBase)graph;

         base.WriteData(w, graph);
      }

      
   }
}
