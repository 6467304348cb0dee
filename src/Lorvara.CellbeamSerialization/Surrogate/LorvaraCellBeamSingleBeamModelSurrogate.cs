/*
 * Converts a single-beam model to and from the named-field stream used by the Lorvara reader and
 * writer. Instantiate picks the object to fill. ReadData then reads every field in a fixed order,
 * using the serialization-version flags on LorvaraCellbeamSerializationManager to decide which
 * fields are present. WriteData writes the same sequence in the current layout. The two sides must
 * stay in step: adding, removing or reordering a field on one side without the matching
 * version-guarded change on the other shifts every later field. The model's log travels as an XML
 * string made by WriteLog and parsed back by ReadLog.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;

using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Validation;
using static Lorvara.Engineering.Eurocode.LorvaraEC;
using Lorvara.Serialization.IO;
using Lorvara.CommonData.Output;
using Lorvara.CellbeamModel.Log;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Load;

namespace Lorvara.CellbeamSerialization.Surrogate
{
   internal class LorvaraCellBeamSingleBeamModelSurrogate : LorvaraCellBeamObjectSurrogate
   {
      public LorvaraCellBeamSingleBeamModelSurrogate() :
         base(typeof(LorvaraSingleBeamModel))
      {
      }

      /// <summary>
      /// If the reader's streaming context already holds a LorvaraSingleBeamModel, that instance is
      /// returned so ReadData fills it in place; a null reader or any other context gives a fresh
      /// model.
      /// </summary>
      public override object Instantiate(ILorvaraReader reader)
      {
         #region Argument Validation

         if (reader != null)
         {
            object context = reader.Context.StreamingContext.Context;

            if (context is LorvaraSingleBeamModel)
               return context as LorvaraSingleBeamModel;
         }

         #endregion

         return new LorvaraSingleBeamModel();
      }

      /// <summary>
      /// The four Serialize flags below return true unconditionally, so no model state or file
      /// version turns them off for this type.
      /// </summary>
      public override bool SerializeSerializableGUID()
      {
         return true;
      }

      public override bool SerializeName()
      {
         return true;
      }

      public override bool SerializeDescription()
      {
         return true;
      }

      public override bool SerializeLastModified()
      {
         return true;
      }

      public override object ReadData(ILorvaraReader r,
         object graph)
      {
         LorvaraSingleBeamModel bm = (LorvaraSingleBeamModel)graph;

         // The stored version string is read only to move past it; its value is discarded, and the
         // manager's version flags drive the branches below instead.
         r.ReadString("Version");

         // Initiating stays true for the whole read and is cleared only at the very end, so if any
         // read throws, the model is left with Initiating still true.
         bm.Initiating = true;

         bm.CompanyName = r.ReadString("CompanyName");
         bm.ClientName = r.ReadString("ClientName");
         bm.JobNo = r.ReadString("JobNo");
         bm.Engineer = r.ReadString("Engineer");

         // Version 1 data has no Revision entry, so it is read only for later files; reading it
         // unconditionally would shift every following field by one.
         if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
            bm.Revision = r.ReadString("Revision");

         bm.DesignCode = (LorvaraDesignCodeType)r.ReadEnum(typeof(LorvaraDesignCodeType), "DesignCode");
         bm.ECAnnexType = (LorvaraECAnnexType)r.ReadEnum(typeof(LorvaraECAnnexType), "ECAnnexType");

         bm.GeneratedBy3Party = r.ReadBoolean("GeneratedBy3Party");
         bm.DataSource = r.ReadString("DataSource");

         // Version 1 files carry no ModelBeamType, so BBeam is assumed for them; later files store
         // it right after DataSource.
         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
         {
            bm.ModelBeamType = LorvaraCellBeamSingleBeamModelType.BBeam;
         }
         else
         {
            bm.ModelBeamType = (LorvaraCellBeamSingleBeamModelType)r.ReadEnum(
               typeof(LorvaraCellBeamSingleBeamModelType), "ModelBeamType");
         }

         // SlabDetails must be read before the version 1 DeckVoidsFilled handling further down,
         // which inspects its slab type.
         bm.SlabDetails = (LorvaraSlabBase) r.ReadObject("SlabDetails");

         bm.ConstructionType = (LorvaraCellBeamConstructionType)r.ReadEnum(
            typeof(LorvaraCellBeamConstructionType), "ConstructionType");
         bm.FloorSide1Spacing = r.ReadDouble("FloorSide1Spacing");
         bm.FloorSide2Spacing = r.ReadDouble("FloorSide2Spacing");
         bm.Side1Perpendicular = r.ReadBoolean("Side1Perpendicular");
         bm.Side2Perpendicular = r.ReadBoolean("Side2Perpendicular");

         bm.TransverseBeams = (LorvaraObjCollectionBase<LorvaraTransverseBeam>)r.ReadObject("TransverseBeamCollection");

         bm.ImposedOccupancyLoad = r.ReadDouble("ImposedOccupancyLoad");
         bm.ImposedPartitionsLoad = r.ReadDouble("ImposedPartitionsLoad");
         bm.ImposedLoadReduction = r.ReadBoolean("ImposedLoadReduction");
         bm.ConstructionLoad = r.ReadDouble("ConstructionLoad");
         bm.WindUpLoad = r.ReadDouble("WindUpLoad");
         bm.WindDownLoad = r.ReadDouble("WindDownLoad");
         bm.SnowLoad = r.ReadDouble("SnowLoad");
         bm.CeilingServiecesFinishesLoad = r.ReadDouble("CeilingServiecesFinishesLoad");
         bm.NonStrcturalScreedLoad = r.ReadDouble("NonStrcturalScreedLoad");
         bm.MinDeadLoad = r.ReadDouble("MinDeadLoad");
         bm.PondingEffectLoad = r.ReadDouble("PondingEffectLoad");
         bm.Altitude = r.ReadDouble("Altitude");

         bm.Cat = (LorvaraECCategoryOfLoadedArea)r.ReadEnum(typeof(LorvaraECCategoryOfLoadedArea), "Cat");
         bm.ImposedAsPermanentRatio = r.ReadDouble("ImposedAsPermanentRatio");

         bm.NaturalFreqLimit = r.ReadDouble("NaturalFreqLimit");
         bm.ImposedDeflectionLimit = r.ReadDouble("ImposedDeflectionLimit");

         // Precamber is present only in files after version 5, and only when the manager is not in
         // SaveUsingSerV5 mode; this matches WriteData, which omits it under that same flag.
         if (LorvaraCellbeamSerializationManager.After_SerializationVersion5 && !LorvaraCellbeamSerializationManager.SaveUsingSerV5)
         {
            bm.Precamber = r.ReadDouble("Precamber");
         }

         bm.FireDesign = r.ReadBoolean("FireDesign");

         // In version 1 the DeckVoidsFilled flag was stored on the model. It is always consumed
         // from the stream here, but it is copied onto the slab only when the slab is concrete
         // decking. For example, a version 1 file with a solid slab reads the flag and drops it.
         if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
         {
            bool old = r.ReadBoolean("DeckVoidsFilled");

            if (bm.SlabDetails != null &&
                bm.SlabDetails.SlabType == LorvaraSlabType.ConcreteDecking)
            {
               LorvaraConcreteDeckingSlab slab = (LorvaraConcreteDeckingSlab)bm.SlabDetails;

               slab.DeckVoidsFilled = old;
            }
         }

         bm.LoadCases = (LorvaraObjCollectionBase<LorvaraLoadCaseBase>)r.ReadObject("LoadCaseCollection");

         // The beam element is set through SetCellElement rather than a property; WriteData reads
         // it back from CellBeam.
         bm.SetCellElement((LorvaraBeamElement) r.ReadObject("BeamData"));

         bm.ModelGroup = r.ReadString("ModelGroup");
         bm.BuildingType = (LorvaraBuildingType)r.ReadEnum(typeof(LorvaraBuildingType), "BuildingType");
         bm.Template = (LorvaraCellBeamSingleBeamModelTemplate)r.ReadEnum(
            typeof(LorvaraCellBeamSingleBeamModelTemplate), "Template");
         bm.LastValidated = r.ReadDateTime("LastValidated");
         bm.DataValid = r.ReadBoolean("DataValid");
         bm.ValidationMsgs = (LorvaraValidationMessage[])r.ReadObject("ValidationArray");
         bm.ReportSetting = (LorvaraCellBeamModelReportSettings) r.ReadObject("ReportSetting");
         bm.LastAnalysed = r.ReadDateTime("LastAnalysed");
         bm.Output = (LorvaraCellBeamModelAnalysisResults) r.ReadObject("ModelResults");
         bm.TreeIndex = r.ReadString("TreeIndex");

         // DataStatus, FireMethod and the log exist only after version 1. The log string is
         // rebuilt by ReadLog, so an empty string gives a null log.
         if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
         {
            bm.DataStatus = (LorvaraCellBeamModelDataStatus)r.ReadEnum(
               typeof(LorvaraCellBeamModelDataStatus), "DataStatus");
            bm.FireMethod = (LorvaraCellBeamFireMethod)r.ReadEnum(
               typeof(LorvaraCellBeamFireMethod), "FireMethod");
            bm.Log = ReadLog(r.ReadString("Log"));
         }

         if(LorvaraCellbeamSerializationManager.After_SerializationVersion1)
         {
            bm.CompositeHollowcorePlacementOfInsituConcrete = r.ReadBoolean("CompositeHollowcorePlacementOfInsituConcrete");
         }

         // TransverseJointsBetweenUnitsGrouted exists only after version 4, so older files end
         // before it.
         if (LorvaraCellbeamSerializationManager.After_SerializationVersion4)
         {
            bm.TransverseJointsBetweenUnitsGrouted = r.ReadBoolean("TransverseJointsBetweenUnitsGrouted");
         }

         bm.Initiating = false;

         return bm;
      }

      /// <summary>
      /// Writes the current layout. Every field that ReadData guards with a version flag is written
      /// unconditionally here, except Precamber, so output from this method is never in version 1
      /// form.
      /// </summary>
      public override void WriteData(ILorvaraWriter w, object graph)
      {
         try
         {
            LorvaraSingleBeamModel bm = (LorvaraSingleBeamModel)graph;

            // The version string comes from LorvaraObjectVersion for the model type; ReadData
            // reads this entry but does not use it.
            string version = Lorvara.Core.LorvaraObjectVersion.GetObjectVersion(typeof (LorvaraSingleBeamModel));

            w.Write(version, "Version");
            w.Write(bm.CompanyName, "CompanyName");
            w.Write(bm.ClientName, "ClientName");
            w.Write(bm.JobNo, "JobNo");
            w.Write(bm.Engineer, "Engineer");
            w.Write(bm.Revision, "Revision");
            w.Write(bm.DesignCode, "DesignCode");
            w.Write(bm.ECAnnexType, "ECAnnexType");
            w.Write(bm.GeneratedBy3Party, "GeneratedBy3Party");
            w.Write(bm.DataSource, "DataSource");
            w.Write(bm.ModelBeamType, "ModelBeamType");

            w.WriteObject(bm.SlabDetails, "SlabDetails");

            w.Write(bm.ConstructionType, "ConstructionType");
            w.Write(bm.FloorSide1Spacing, "FloorSide1Spacing");
            w.Write(bm.FloorSide2Spacing, "FloorSide2Spacing");
            w.Write(bm.Side1Perpendicular, "Side1Perpendicular");
            w.Write(bm.Side2Perpendicular, "Side2Perpendicular");

            w.WriteObject(bm.TransverseBeams, "TransverseBeamCollection");

            w.Write(bm.ImposedOccupancyLoad, "ImposedOccupancyLoad");
            w.Write(bm.ImposedPartitionsLoad, "ImposedPartitionsLoad");
            w.Write(bm.ImposedLoadReduction, "ImposedLoadReduction");
            w.Write(bm.ConstructionLoad, "ConstructionLoad");
            w.Write(bm.WindUpLoad, "WindUpLoad");
            w.Write(bm.WindDownLoad, "WindDownLoad");
            w.Write(bm.SnowLoad, "SnowLoad");
            w.Write(bm.CeilingServiecesFinishesLoad, "CeilingServiecesFinishesLoad");
            w.Write(bm.NonStrcturalScreedLoad, "NonStrcturalScreedLoad");
            w.Write(bm.MinDeadLoad, "MinDeadLoad");
            w.Write(bm.PondingEffectLoad, "PondingEffectLoad");
            w.Write(bm.Altitude, "Altitude");
            w.Write(bm.Cat, "Cat");
            w.Write(bm.ImposedAsPermanentRatio, "ImposedAsPermanentRatio");
            w.Write(bm.NaturalFreqLimit, "NaturalFreqLimit");
            w.Write(bm.ImposedDeflectionLimit, "ImposedDeflectionLimit");

            if (!LorvaraCellbeamSerializationManager.SaveUsingSerV5)
            {
               w.Write(bm.Precamber, "Precamber");
            }

            w.Write(bm.FireDesign, "FireDesign");

            w.WriteObject(bm.LoadCases, "LoadCaseCollection");

            w.WriteObject(bm.CellBeam, "BeamData");

            w.Write(bm.ModelGroup, "ModelGroup");
            w.Write(bm.BuildingType, "BuildingType");
            w.Write(bm.Template, "Template");
            w.Write(LorvaraCellBeamDateTimeController.GetDateTime(bm.LastValidated), "LastValidated");
            w.Write(bm.DataValid, "DataValid");
            w.WriteObject(bm.ValidationMsgs, "ValidationArray");
            w.WriteObject(bm.ReportSetting, "ReportSetting");
            w.Write(LorvaraCellBeamDateTimeController.GetDateTime(bm.LastAnalysed), "LastAnalysed");
            w.WriteObject(bm.Output, "ModelResults");
            w.Write(bm.TreeIndex, "TreeIndex");
            w.Write(bm.DataStatus, "DataStatus");
            w.Write(bm.FireMethod, "FireMethod");
            w.Write(WriteLog(bm.Log), "Log");

            w.Write(bm.CompositeHollowcorePlacementOfInsituConcrete, "CompositeHollowcorePlacementOfInsituConcrete");
            w.Write(bm.TransverseJointsBetweenUnitsGrouted, "TransverseJointsBetweenUnitsGrouted");

            ((LorvaraObjectBase) bm).ConnectToChildChangeEvents();
         }
         catch(Exception ex)
         {
            // Any failure inside the writes, including a failed cast of graph, is rethrown as
            // ApplicationException naming this surrogate, with the original exception kept as the
            // inner exception.
            throw new ApplicationException("Failed at LorvaraCellBeamSingleBeamModelSurrogate", ex);
         }
      }
       
      /// <summary>
      /// Turns the log XML string back into a LorvaraCellBeamModelLog; null or empty input returns
      /// null before any serializer is built.
      /// </summary>
      public LorvaraCellBeamModelLog ReadLog(string log)
      {
         #region Argument Validation

         if (string.IsNullOrEmpty(log))
            return null;

         #endregion

         XmlSerializer serializer = new XmlSerializer(typeof(LorvaraCellBeamModelLog));
         TextReader reader = new StringReader(log);

         // With DTD processing prohibited, XmlReader throws on any document that contains a DTD,
         // and the null resolver stops it from resolving external resources.
         XmlReaderSettings xrs = new XmlReaderSettings
         {
            DtdProcessing = DtdProcessing.Prohibit,
            XmlResolver = null
         };

         using (XmlReader xr = XmlReader.Create(reader, xrs))
         {
            return (LorvaraCellBeamModelLog) serializer.Deserialize(xr);
         }
      }

      /// <summary>
      /// Produces the XML string that ReadLog expects. The empty namespace pair stops XmlSerializer
      /// from adding its default xsi and xsd declarations, and OmitXmlDeclaration drops the leading
      /// xml declaration.
      /// </summary>
      public string WriteLog(LorvaraCellBeamModelLog obj)
      {
         XmlSerializer serializer = new XmlSerializer(typeof(LorvaraCellBeamModelLog));
         StringBuilder sb = new StringBuilder();

         XmlSerializerNamespaces ns = new XmlSerializerNamespaces();
         ns.Add("", "");

         XmlWriterSettings xws = new XmlWriterSettings
         {
            Encoding = new UnicodeEncoding(false, false),
            OmitXmlDeclaration = true,
            ConformanceLevel = ConformanceLevel.Auto
         };

         // The writer must be disposed before sb is read, because disposing it flushes any pending
         // output into the StringBuilder.
         using (XmlWriter xw = XmlWriter.Create(sb, xws))
         {
            serializer.Serialize(xw, obj, ns);
         }

         return sb.ToString();
      }
      
   }
}
