/*
 * Stores a shear stud arrangement as three double arrays, several scalar values and a stud type.
 * ReadData reads a leading version entry and then the fields in exactly the order WriteData writes
 * them.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamStudArrangementSurrogate : LorvaraCellBeamObjectSurrogate
   {
      public LorvaraCellBeamStudArrangementSurrogate() :
         base(typeof(LorvaraStudArrangement))
      {
      }

      public override object Instantiate(ILorvaraReader reader)
      {
         return new LorvaraStudArrangement();
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {
         LorvaraStudArrangement stud = (LorvaraStudArrangement)graph;

         ReadVersion(r);
         // ZoneLengths, Spacings and NumberInTroughOrGroup are each stored as a separate array, so
         // each keeps the length it was written with, and no length is compared to another.
         stud.ZoneLengths = r.ReadDoubleArray("ZoneLengths");
         stud.UltimateTensileStrength = r.ReadDouble("UltimateTensileStrength");
         stud.Type = (LorvaraStudType)r.ReadEnum(typeof(LorvaraStudType), "Type");
         stud.Spacings = r.ReadDoubleArray("Spacings");
         // NumberInTroughOrGroup travels as an array of doubles, not integers.
         stud.NumberInTroughOrGroup = r.ReadDoubleArray("NumberInTroughOrGroup");
         stud.Height = r.ReadDouble("Height");
         stud.Diameter = r.ReadDouble("Diameter");
         stud.Cost = r.ReadDouble("Cost");

         return stud;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         LorvaraStudArrangement stud = (LorvaraStudArrangement)graph;

         // Any reordering here must be mirrored in ReadData, because the fields are read back in
         // sequence.
         w.Write(stud.ZoneLengths, "ZoneLengths");
         w.Write(stud.UltimateTensileStrength, "UltimateTensileStrength");
         w.Write(stud.Type, "Type");
         w.Write(stud.Spacings, "Spacings");
         w.Write(stud.NumberInTroughOrGroup, "NumberInTroughOrGroup");
         w.Write(stud.Height, "Height");
         w.Write(stud.Diameter, "Diameter");
         w.Write(stud.Cost, "Cost");

      }
   }
}
