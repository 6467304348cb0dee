/*
 * Stores a transverse beam as its location, mass and side; Instantiate always makes a new
 * LorvaraTransverseBeam for the reader to fill.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamTransverseBeamSurrogate : LorvaraCellBeamObjectSurrogate
   {
      public LorvaraCellBeamTransverseBeamSurrogate() :
         base(typeof(LorvaraTransverseBeam))
      {
      }

      public override object Instantiate(ILorvaraReader reader)
      {
         return new LorvaraTransverseBeam();
      }

      /// <summary>
      /// For version 1 files, ReadDirect goes straight to ReadData on the given graph instead of
      /// the base ReadDirect path; later versions use the base path unchanged.
      /// </summary>
      public override object ReadDirect(ILorvaraReader r, object graph)
      {
         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            return ReadData(r, graph);

         return base.ReadDirect(r, graph);
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {         
         LorvaraTransverseBeam beam = (LorvaraTransverseBeam) graph;

         // The version entry is consumed before Location on every path, including the version 1
         // shortcut through ReadDirect.
         ReadVersion(r);

         beam.Location = r.ReadDouble("Location");
         beam.Mass = r.ReadDouble("Mass");
         beam.Side = (LorvaraBeamSides) r.ReadEnum(typeof(LorvaraBeamSides), "Side");

         return beam;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         LorvaraTransverseBeam beam = (LorvaraTransverseBeam) graph;

         w.Write(beam.Location, "Location");
         w.Write(beam.Mass, "Mass");
         w.Write((beam.Side), "Side");
      }

      
   }
}
