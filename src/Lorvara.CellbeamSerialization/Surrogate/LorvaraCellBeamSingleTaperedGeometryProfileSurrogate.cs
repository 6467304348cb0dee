/*
 * Handles serialization of the tapered single-segment profile controller. Instantiate always
 * creates a new controller, and both read and write defer entirely to the single-segment base
 * surrogate, so tapered and prismatic profiles share one stored layout.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamSingleTaperedGeometryProfileSurrogate : LorvaraCellBeamSingleSegmentGeometryProfileSurrogate
   {
      public LorvaraCellBeamSingleTaperedGeometryProfileSurrogate() :
         base(typeof(LorvaraCellBeamSingleTaperedGeometryProfileController))
      {
      }

      public override object Instantiate(ILorvaraReader reader)
      {
         return new LorvaraCellBeamSingleTaperedGeometryProfileController();
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {
         // The cast throws for any graph that is not a tapered controller, before the base reads
         // anything.
         LorvaraCellBeamSingleTaperedGeometryProfileController prof = (LorvaraCellBeamSingleTaperedGeometryProfileController)graph;

         base.ReadData(r, graph);

         return prof;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         LorvaraCellBeamSingleTaperedGeometryProfileController prof = (LorvaraCellBeamSingleTaperedGeometryProfileController)graph;

         base.WriteData(w, graph);
      }

      
   }
}
