/*
 * Handles serialization of the prismatic single-segment profile controller. Instantiate always
 * creates a new controller, while ReadData and WriteData add no fields of their own and pass the
 * stream straight to the single-segment base surrogate, so the stored layout is exactly the
 * base's.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamSinglePrismaticGeometryProfileSurrogate : LorvaraCellBeamSingleSegmentGeometryProfileSurrogate
   {
      public LorvaraCellBeamSinglePrismaticGeometryProfileSurrogate() :
         base(typeof(LorvaraCellBeamSinglePrismaticGeometryProfileController))
      {
      }

      public override object Instantiate(ILorvaraReader reader)
      {
         return new LorvaraCellBeamSinglePrismaticGeometryProfileController();
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {
         // The cast throws InvalidCastException for any other graph type before the base reads
         // anything.
         LorvaraCellBeamSinglePrismaticGeometryProfileController prof = (LorvaraCellBeamSinglePrismaticGeometryProfileController)graph;

         base.ReadData(r, graph);

         return prof;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         LorvaraCellBeamSinglePrismaticGeometryProfileController prof = (LorvaraCellBeamSinglePrismaticGeometryProfileController)graph;

         base.WriteData(w, graph);
      }

      
   }
}
