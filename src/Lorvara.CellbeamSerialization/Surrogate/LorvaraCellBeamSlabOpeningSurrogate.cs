/*
 * Stores a slab opening as its position, size and side. Instantiate always makes a new
 * LorvaraSlabOpening. ReadData reads a version entry and then the fields in the order WriteData
 * writes them, so the two lists must change together.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamSlabOpeningSurrogate : LorvaraCellBeamObjectSurrogate
   {
      public LorvaraCellBeamSlabOpeningSurrogate() :
         base(typeof(LorvaraSlabOpening))
      {
      }

      public override object Instantiate(ILorvaraReader reader)
      {
         return new LorvaraSlabOpening();
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {
         LorvaraSlabOpening opening = (LorvaraSlabOpening)graph;

         ReadVersion(r);
         opening.X = r.ReadDouble("X");
         opening.Y = r.ReadDouble("Y");
         opening.Width = r.ReadDouble("Width");
         opening.Length = r.ReadDouble("Length");
         // Side is written through the enum overload and read back with ReadEnum on
         // LorvaraSlabOpeningSide, so the enum type must match on both sides.
         opening.Side = (LorvaraSlabOpeningSide)r.ReadEnum(typeof(LorvaraSlabOpeningSide), "Side");

         return opening;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         LorvaraSlabOpening opening = (LorvaraSlabOpening)graph;

         w.Write(opening.X, "X");
         w.Write(opening.Y, "Y");
         w.Write(opening.Width, "Width");
         w.Write(opening.Length, "Length");
         w.Write(opening.Side, "Side");
      }
   }
}
