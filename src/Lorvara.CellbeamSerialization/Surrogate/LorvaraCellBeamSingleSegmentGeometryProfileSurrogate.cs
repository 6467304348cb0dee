/*
 * Reads and writes the geometry shared by single-segment cell-beam profiles, for subclasses that
 * pass their concrete controller type to the constructor. ReadData switches the controller's
 * updates off, fills spans, grades, tee depths, section data, stiffeners and web openings in a
 * fixed order, then switches updates back on. The section is stored either as table indexes with
 * shapes or as explicit plate dimensions, chosen by whether both indexes are -1. WriteData emits
 * the same sequence, always in the post-version-1 form with grades as name strings.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Serialization.IO;
using System;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   using System;
   using Lorvara.Core.Enums;
   using Lorvara.Serialization.IO;

   internal abstract class LorvaraCellBeamSingleSegmentGeometryProfileSurrogate : LorvaraCellBeamObjectSurrogate
   {
      public LorvaraCellBeamSingleSegmentGeometryProfileSurrogate(Type T) :
         base(T)
      {
      }

      public override object ReadData(ILorvaraReader r, object graph)
      {
         LorvaraCellBeamSingleSegmentGeometryProfileController prof = (LorvaraCellBeamSingleSegmentGeometryProfileController)graph;

         ReadVersion(r);

         // CallUpdate is off while fields are assigned one by one and is turned back on only after
         // the last opening is added; an exception partway through leaves it false.
         prof.CallUpdate = false;

         prof.SupportOffset = r.ReadDouble("SupportOffset");
         ((LorvaraCellBeamGeometryProfileBaseController) prof).Span = r.ReadDouble("Span");

         // Version 1 stored grades as nameless serialized objects; later versions store each
         // grade's GradeName string, which is the only form WriteData produces.
         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
         {
            prof.TopSecGradeType = (SteelGrade)r.ReadObject();
            prof.BotSecGradeType = (SteelGrade)r.ReadObject();
         }
         else
         {
            // One local is reused for the top and bottom grade, and each TryParse overwrites it
            // just before its assignment.
            SteelGrade gradeType;

            SteelGrade.TryParse(r.ReadString("TopSecGradeType"), out gradeType);

            prof.TopSecGradeType = gradeType;

            SteelGrade.TryParse(r.ReadString("BotSecGradeType"), out gradeType);

            prof.BotSecGradeType = gradeType;
         }

         prof.TopTeeLeftDepth = r.ReadDouble("TopTeeLeftDepth");
         prof.TopTeeRightDepth = r.ReadDouble("TopTeeRightDepth");
         prof.BotTeeLeftDepth = r.ReadDouble("BotTeeLeftDepth");
         prof.BotTeeRightDepth = r.ReadDouble("BotTeeRightDepth");
         prof.CuttingType = (LorvaraCellBeamProfileCuttingType)r.ReadEnum(typeof(LorvaraCellBeamProfileCuttingType), "CuttingType");
         prof.UseV7TeeDepthLimit = r.ReadBoolean("UseV7TeeDepthLimit");

         // Both indexes are read before any section data, because their values decide which block
         // of fields follows.
         int topSecIndex = r.ReadInt32("TopSecTableIndex");
         int botSecIndex = r.ReadInt32("BotSecTableIndex");

         // Ver1 => Ver2
         if (topSecIndex != -1 && botSecIndex != -1)
         {
            // Both indexes are set, so the section comes from a table: only the two shapes follow,
            // and SetSecDim works from shape plus index. For example, indexes 3 and 5 read
            // TopSecShape and BotSecShape and no dimensions.
            LorvaraCrossSectionType topSecShape = (LorvaraCrossSectionType)r.ReadEnum(
               typeof(LorvaraCrossSectionType), "TopSecShape");
            LorvaraCrossSectionType botSecShape = (LorvaraCrossSectionType)r.ReadEnum(
               typeof(LorvaraCrossSectionType), "BotSecShape");

            prof.SetSecDim(
               topSecShape, topSecIndex,
               botSecShape, botSecIndex);
         }
            // Ver2 
         else if (topSecIndex == -1 && botSecIndex == -1)
         {
            // Both indexes are -1, so the section is user-defined: eight plate dimensions follow,
            // the top ones before the bottom ones.
            double TopFlangeWidth = r.ReadDouble("TopFlangeWidth");
            double TopFlangeThk = r.ReadDouble("TopFlangeThk");
            double TopWebThk = r.ReadDouble("TopWebThk");
            double TopRadius = r.ReadDouble("TopRadius");
            double BotFlangeWidth = r.ReadDouble("BotFlangeWidth");
            double BotFlangeThk = r.ReadDouble("BotFlangeThk");
            double BotWebThk = r.ReadDouble("BotWebThk");
            double BotRadius = r.ReadDouble("BotRadius");

            prof.SetSecDim(TopFlangeWidth, TopFlangeThk, TopWebThk, TopRadius, BotFlangeWidth, BotFlangeThk, BotWebThk, BotRadius);
         }
         else
         {
            // A mixed pair is not a supported layout; for example, indexes 3 and -1 throw
            // NotSupportedException here and leave CallUpdate false.
            throw new NotSupportedException();
         }

         prof.Diameter = r.ReadDouble("Diameter");
         prof.Spacing = r.ReadDouble("Spacing");
         prof.FirstWebOpeningDistanceToLeftSupport = r.ReadDouble("FirstWebOpeningDistanceToLeftSupport");
         prof.InfilStiffThk = r.ReadDouble("InfilStiffThk");

         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
         {
            prof.InfilStiffGrade = (SteelGrade)r.ReadObject();
         }
         else
         {
            // The stiffener grades go through Parse, not the TryParse path used for the tee grades
            // above.
            prof.InfilStiffGrade = SteelGrade.Parse(r.ReadString("InfilStiffGrade"));
         }

         prof.RingStiffWidth = r.ReadDouble("RingStiffWidth");
         prof.RingStiffThk = r.ReadDouble("RingStiffThk");

         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
         {
            prof.RingStiffGrade = (SteelGrade)r.ReadObject();
         }
         else
         {
            prof.RingStiffGrade = SteelGrade.Parse(r.ReadString("RingStiffGrade"));
         }

         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
         {
            prof.HorizStiffGrade = (SteelGrade)r.ReadObject();
         }
         else
         {
            prof.HorizStiffGrade = SteelGrade.Parse(r.ReadString("HorizStiffGrade"));
         }

         // The stored count decides exactly how many WebOpening objects are read, and it is
         // assigned to WebOpeningTotalNumber before any opening is added. For example, a count of
         // 4 reads four WebOpening entries and appends each to Openings.
         int totalOpenings = r.ReadInt32("ActualWebOpeningTotalNumber");

         prof.WebOpeningTotalNumber = totalOpenings;

                    
         for (int i = 0; i < totalOpenings; i++)
         {
            LorvaraCellBeamWebOpeningBase opening = (LorvaraCellBeamWebOpeningBase)r.ReadObject("WebOpening");

            ((LorvaraCellBeamGeometryProfileBaseController) prof).Openings.Add(opening);
         }

         prof.CallUpdate = true;

         return prof;
      }

      public override void WriteData(ILorvaraWriter w, object graph)
      {
         // Field order here must match ReadData entry for entry; grades are written as GradeName
         // strings, the post-version-1 form.
         LorvaraCellBeamSingleSegmentGeometryProfileController prof = (LorvaraCellBeamSingleSegmentGeometryProfileController)graph;

         w.Write(prof.SupportOffset, "SupportOffset");
         w.Write(((LorvaraCellBeamGeometryProfileBaseController) prof).Span, "Span");

         w.Write(prof.TopSecGradeType.GradeName, "TopSecGradeType");
         w.Write(prof.BotSecGradeType.GradeName, "BotSecGradeType");

         w.Write(prof.TopTeeLeftDepth, "TopTeeLeftDepth");
         w.Write(prof.TopTeeRightDepth, "TopTeeRightDepth");
         w.Write(prof.BotTeeLeftDepth, "BotTeeLeftDepth");
         w.Write(prof.BotTeeRightDepth, "BotTeeRightDepth");
         w.Write(prof.CuttingType, "CuttingType");
         w.Write(prof.UseV7TeeDepthLimit, "UseV7TeeDepthLimit");

         int topIndex, botIndex;
         LorvaraCrossSectionType topShape, botShape;
         double topW, topT, topF, topR, botW, botT, botF, botR;

         // GetSecDim returns both forms of the section. The indexes decide which half is written,
         // mirroring the three-way branch in ReadData, including NotSupportedException for a mixed
         // pair.
         prof.GetSecDim(
            out topW, out topT, out topF, out topR, out topShape, out topIndex,
            out botW, out botT, out botF, out botR, out botShape, out botIndex);

         w.Write(topIndex, "TopSecTableIndex");
         w.Write(botIndex, "BotSecTableIndex");

         // Ver1 => Ver2
         if (topIndex != -1 && botIndex != -1)
         {
            w.Write(topShape, "TopSecShape");
            w.Write(botShape, "BotSecShape");
         }
            // Ver2 
         else if (topIndex == -1 && botIndex == -1)
         {
            w.Write(topW, "TopFlangeWidth");
            w.Write(topT, "TopFlangeThk");
            w.Write(topF, "TopWebThk");
            w.Write(topR, "TopRadius");
            w.Write(botW, "BotFlangeWidth");
            w.Write(botT, "BotFlangeThk");
            w.Write(botF, "BotWebThk");
            w.Write(botR, "BotRadius");
         }
         else
         {
            throw new NotSupportedException();
         }

         w.Write(prof.Diameter, "Diameter");
         w.Write(prof.Spacing, "Spacing");
         w.Write(prof.FirstWebOpeningDistanceToLeftSupport, "FirstWebOpeningDistanceToLeftSupport");
         w.Write(prof.InfilStiffThk, "InfilStiffThk");
         w.Write(prof.InfilStiffGrade.GradeName, "InfilStiffGrade");
         w.Write(prof.RingStiffWidth, "RingStiffWidth");
         w.Write(prof.RingStiffThk, "RingStiffThk");
         w.Write(prof.RingStiffGrade.GradeName, "RingStiffGrade");
         w.Write(prof.HorizStiffGrade.GradeName, "HorizStiffGrade");

         // The count written is ActualWebOpeningTotalNumber, and the loop indexes Openings up to
         // it, so that list must hold at least that many entries; ReadData uses this same count to
         // know how many openings follow.
         w.Write(prof.ActualWebOpeningTotalNumber, "ActualWebOpeningTotalNumber");


         for (int i = 0; i < prof.ActualWebOpeningTotalNumber; i++)
         {
            w.WriteObject(((LorvaraCellBeamGeometryProfileBaseController) prof).Openings[i], "WebOpening");
         }
      }
   }
}
