/*
 * Reads a beam description file and copies its data onto a single-beam model that the caller
 * supplies. The file is treated as a .cbx or a .fenvavia file according to its extension, and the
 * data covers the header, plan, slab, loads, load combinations, studs, restraints, automation
 * options and web profile. SetBeamModelData is the entry point: it stores the callback and the
 * model in fields, reads the file, screens out one unsupported element and then runs
 * BuildBeamModel. BuildBeamModel calls the Set methods in a fixed order, and later steps read back
 * what earlier ones wrote to the model. Whenever a question is put to the WhatToDo callback, a Yes
 * applies the stated correction, any other answer throws, and with no callback the exception is
 * thrown directly. Some corrections are only announced through MessageBox.Show and applied without
 * asking.
 */
namespace Lorvara.CellbeamCbxFileHandler
{
   using System;
   using System.Collections.Generic;
   using System.IO;
   using System.Linq;
   using System.Windows.Forms;
   using Lorvara.BeamConfigurations;
   using Lorvara.BeamDataTemplates;
   using Lorvara.BeamModelCommands.ModelCommands;
   using Lorvara.CellbeamModel.ModelData;
   using Lorvara.CellbeamModel.ModelData.Bay;
   using Lorvara.CellbeamModel.ModelData.Composite;
   using Lorvara.CellbeamModel.ModelData.Load;
   using Lorvara.CellbeamModel.ModelData.Profiles;
   using Lorvara.CellbeamModel.ModelData.Profiles.Types;
   using Lorvara.Core;
   using Lorvara.Core.Enums;
   using Lorvara.Core.Model;
   using Lorvara.Core.Utility;
   using Lorvara.Core.Base;
   using static Lorvara.Core.LorvaraCommDelegates;
   using Lorvara.ProductDataResources;
   using Lorvara.CellbeamModel.ModelExtensions;

   /// <summary>
   /// Holds the state of one import in instance fields. SetBeamModelData overwrites all three
   /// fields, so nothing from an earlier import on the same instance carries over into the next
   /// one.
   /// </summary>
   public class LorvaraCellBeamCbxFileImportHandler
   {
      /// <summary>
      /// Model being filled. Every Set method writes into it, and later steps such as the fire,
      /// template and stud checks read back the values that earlier steps stored here.
      /// </summary>
      LorvaraSingleBeamModel m_Model;
      /// <summary>
      /// Callback asked whenever imported data needs correcting; its answer decides between
      /// applying the correction and throwing. When it is null, each such case throws its
      /// ApplicationException instead of asking.
      /// </summary>
      LorvaraWhatToDoEventHandler WhatToDo;
      /// <summary>
      /// Used only in message texts. It is assigned after the welded tee stiffener check in
      /// SetBeamModelData, so that check builds its message from the filename argument directly.
      /// </summary>
      String m_FileName;

      /// <summary>
      /// Passes the flag chosen from the extension on to the parser and discards the parser's extra
      /// string output, so only the parsed data reaches the caller.
      /// </summary>
      static void ReadcbxFile(string filename, bool cellbeamFile, out LorvaraCellBeamCbxFileData cbxFileData)
      {
         String tmpstr;
         LorvaraCellBeamCbxImport.ReadcbxFile(filename, out cbxFileData, cellbeamFile, out tmpstr);
      }

      /// <summary>
      /// Builds the whole model from parsed data in a fixed order. The header sets
      /// GeneratedBy3Party, which SetAutomationData and ReviseAutomationOptions read. The plan sets
      /// ConstructionType and the transverse beams, and the slab is set before the stud checks that
      /// read its type and trough spacing. Load cases exist before HasValidFireLoadComb inspects
      /// them, and the span is set before the profile copies it.
      /// </summary>
      void BuildBeamModel(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeamFile)
      {
         // Raised for the whole build and lowered only as the last step.
         m_Model.Initiating = true;

         // Must run first among the setters because it decides ModelBeamType and
         // GeneratedBy3Party, which later steps depend on.
         SetHeaderData(cbxFileData, cellbeamFile);
         // Sets ConstructionType, the floor spacings and the transverse beams. The template lookup
         // and the stud zone check further down read these values.
         SetPlanData(cbxFileData);

         // Runs before the stud steps because CheckStudDataConsistency reads SlabDetails.SlabType
         // and casts the slab to a decking slab to get its trough spacing.
         SetSlabData(cbxFileData, cellbeamFile);

         // Converts the area loads. For floor construction it zeroes wind, snow and minimum dead
         // load; for roof construction it zeroes the construction load.
         SetPlanLoadData(cbxFileData);
         // Adds a load case for each non-empty combination. HasValidFireLoadComb later checks
         // these load cases before fire design is allowed to stay on.
         SetLoadCombinations(cbxFileData);
         // Fills the stud arrangement only when the same guard that CheckStudDataConsistency uses
         // is passed, so the later check never sees an unset arrangement.
         SetStudArrangmentData(cbxFileData, cellbeamFile);
         SetRestraintData(cbxFileData, cellbeamFile);
         SetDirectLoad(cbxFileData);
         // Sets beam.Span, which SetProfileData copies onto the new profile, and Cantilever, which
         // the template lookup reads. For this reason it must precede both.
         SetGeneralBeamData(cbxFileData, cellbeamFile);
         // Only files carrying a GUID get their automation values copied; other files keep the
         // defaults of the newly created options object.
         SetAutomationData(cbxFileData, cellbeamFile);

         // Runs after SetGeneralBeamData because it copies beam.Span, and after the slab and
         // loads, which it does not touch.
         SetProfileData(cbxFileData);

         // Fire design starts switched on with the radiation method. The building type, roof and
         // fire combination checks below can switch it off again.
         m_Model.FireDesign = true;
         m_Model.FireMethod = LorvaraCellBeamFireMethod.Radiation;


         // Maps the stored building type onto the model's type. NoFireDesign maps to Other and
         // also clears FireDesign just below. A stored value that matches none of these tests
         // leaves the model's existing BuildingType in place.
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Normal)
            m_Model.BuildingType = LorvaraBuildingType.Commercial;
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.CarPark)
            m_Model.BuildingType = LorvaraBuildingType.CarPark;
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Education)
            m_Model.BuildingType = LorvaraBuildingType.Education;
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Other)
            m_Model.BuildingType = LorvaraBuildingType.Other;
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Residential)
            m_Model.BuildingType = LorvaraBuildingType.Residential;
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Storage)
            m_Model.BuildingType = LorvaraBuildingType.Storage;
         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.NoFireDesign)
            m_Model.BuildingType = LorvaraBuildingType.Other;

         if (cbxFileData.buildingtype == LorvaraCbxBuildingType.NoFireDesign)
            m_Model.FireDesign = false;

         // Roof construction never keeps fire design, regardless of the stored building type.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM)
            m_Model.FireDesign = false;

         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM)
         {
            ApplicationException ex = new ApplicationException(String.Format("'Fire Design' is set to 'On' in the imported file ({0}) and this is not applicable to roof construction.", m_FileName));
            if (WhatToDo != null)
            {
               if (m_Model.FireDesign)
                  if (WhatToDo(0, ex.Message + " 'Fire Design' will be reset to 'Off'.", "Unexpected data",
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                     throw ex;
               m_Model.FireDesign = false;
            }
            else
               throw ex;
         }

         // Recomputes the composite flag from the model state. For cellbeam files this replaces
         // the value SetGeneralBeamData read from the file's design type.
         m_Model.CellBeam.CompositeDesign = m_Model.IsCompositeDesign();
         // Derived after CompositeDesign is settled, from the model's own check on whether plug
         // composite action is possible.
         m_Model.CellBeam.FENVAVIAPlugComposite = m_Model.IsPlugCompoActionPossible();

         // Fire design that has survived so far needs at least one valid fire combination among
         // the load cases added by SetLoadCombinations. A Yes answer turns fire design off, and
         // any other answer aborts the import.
         if (!m_Model.HasValidFireLoadComb() && m_Model.FireDesign)
         {
            ApplicationException ex = new ApplicationException(String.Format("'Fire Design' is set to 'On' in the imported file ({0}) without any fire load combination.", m_FileName));
            if (WhatToDo != null)
            {
               if (m_Model.FireDesign)
                  if (WhatToDo(0, ex.Message + " 'Fire Design' will be reset to 'Off'.", "Unexpected data",
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                     throw ex;
               m_Model.FireDesign = false;
            }
            else
               throw ex;
         }

         // The template depends on the construction type, the recomputed composite flag, the
         // geometry type of the profile built by SetProfileData, and the cantilever flag. All of
         // these must already be final when it is looked up.
         m_Model.Template = LorvaraCellBeamSingleBeamModelFactory.GetTemplate(m_Model.ConstructionType,
            m_Model.CellBeam.CompositeDesign, m_Model.CellBeam.ProfileGeometryType, m_Model.CellBeam.Cantilever);

         // Runs after the slab, the transverse beams and the studs are in place, because it
         // compares all three and may run reset commands on the model.
         CheckStudDataConsistency(cbxFileData, cellbeamFile);

         // Runs after CheckStudDataConsistency and before the length reset, so the automation
         // commands see the complete model.
         ReviseAutomationOptions();

         // Final geometry step on the profile that SetProfileData created and attached to the
         // beam.
         m_Model.GetProfile().ResetLengthToDepth();

         // Lowered only here, so the model stays in its initiating state until every step above
         // has succeeded.
         m_Model.Initiating = false;
      }

      /// <summary>
      /// Copies the identification fields one to one. The cellbeam flag chooses between the two
      /// model beam types.
      /// </summary>
      void SetHeaderData(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         m_Model.ModelBeamType = cellbeam ? LorvaraCellBeamSingleBeamModelType.Cellbeam : LorvaraCellBeamSingleBeamModelType.UltraSlimFloorBeam;
         m_Model.CompanyName = cbxFileData.GeneralInfo_CompanyName;
         m_Model.ClientName = cbxFileData.GeneralInfo_ClientName;
         m_Model.ProjectReference = cbxFileData.ProjectReference;
         m_Model.Reference = cbxFileData.BeamReference;
         m_Model.JobNo = cbxFileData.JobNo;
         m_Model.Revision = cbxFileData.revision;
         m_Model.Engineer = cbxFileData.Engineer;
         m_Model.DataSource = cbxFileData.cbxDataSource;

         // A non-empty GUID marks the model as generated by a third party and replaces its
         // SerializableGUID. A null or empty GUID clears the mark but keeps whatever GUID the
         // model already had.
         m_Model.GeneratedBy3Party = !String.IsNullOrEmpty(cbxFileData.GUID);
         if (!String.IsNullOrEmpty(cbxFileData.GUID))
            m_Model.SerializableGUID = cbxFileData.GUID;

      }

      /// <summary>
      /// Sets the construction type, the floor spacings on both sides, the perpendicular flags and
      /// the transverse beams. It then rejects perpendicular orientation on any side that carries
      /// transverse beams.
      /// </summary>
      void SetPlanData(LorvaraCellBeamCbxFileData cbxFileData)
      {
         // Floor is the fallback, so a stored construction type other than ROOFBEAM or FLOOR
         // becomes Floor here. SetPlanLoadData still throws for such a value later.
         LorvaraCellBeamConstructionType constype = LorvaraCellBeamConstructionType.Floor;

         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM)
            constype = LorvaraCellBeamConstructionType.Roof;
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.FLOOR)
            constype = LorvaraCellBeamConstructionType.Floor;


         m_Model.ConstructionType = constype;

         // Spacings are converted with MToMM, as are transverse beam positions, restraint
         // positions and load positions elsewhere in this class.
         m_Model.FloorSide1Spacing = LorvaraUnitConverter.MToMM(cbxFileData.FloorSide1);
         m_Model.FloorSide2Spacing = LorvaraUnitConverter.MToMM(cbxFileData.FloorSide2);

         m_Model.Side1Perpendicular = cbxFileData.DPside1;
         m_Model.Side2Perpendicular = cbxFileData.DPside2;

         // Each stored transverse beam becomes one model beam with its position converted and its
         // mass copied unchanged.
         for (Int32 i = 0; i < cbxFileData.Transversebeams.Count; i++)
         {
            LorvaraTransverseBeam tranbeam = new LorvaraTransverseBeam();
            tranbeam.Location = LorvaraUnitConverter.MToMM(cbxFileData.Transversebeams[i].X);
            tranbeam.Mass = cbxFileData.Transversebeams[i].Mass;

            // A stored side other than ONE, TWO or BOTH leaves the Side default of the new
            // LorvaraTransverseBeam.
            if (cbxFileData.Transversebeams[i].Side == LorvaraCbxSides.ONE)
               tranbeam.Side = LorvaraBeamSides.Side1;

            if (cbxFileData.Transversebeams[i].Side == LorvaraCbxSides.TWO)
               tranbeam.Side = LorvaraBeamSides.Side2;

            if (cbxFileData.Transversebeams[i].Side == LorvaraCbxSides.BOTH)
               tranbeam.Side = LorvaraBeamSides.BothSides;

            // Beams are appended to the model's existing TransverseBeams collection, which this
            // method does not clear first.
            m_Model.TransverseBeams.Add(tranbeam);
         }

         // Transverse beams and perpendicular orientation cannot share a side. The test uses the
         // model's own HasSide1SecBeams and HasSide2SecBeams over the beams just added.
         if ((m_Model.HasSide1SecBeams() && m_Model.Side1Perpendicular) || (m_Model.HasSide2SecBeams() && m_Model.Side2Perpendicular))
         {
            ApplicationException ex = new ApplicationException(String.Format("One side at least has transverse beams in the imported file ({0}) and its orientation is set to Perpendicular.", m_FileName));
            if (WhatToDo != null)
            {
               if (WhatToDo(0, ex.Message + " Orientation will be reset to Parallel.", "Unexpected data",
                 MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                  throw ex;

               // Only an offending side is reset. If side 1 has beams and is perpendicular but
               // side 2 has none, Side2Perpendicular keeps its stored value.
               if (m_Model.HasSide1SecBeams() && m_Model.Side1Perpendicular)
                  m_Model.Side1Perpendicular = false;
               if (m_Model.HasSide2SecBeams() && m_Model.Side2Perpendicular)
                  m_Model.Side2Perpendicular = false;
            }
            else
               throw ex;
         }
      }

      /// <summary>
      /// Chooses and fills the slab object from the floor type, copies the concrete properties
      /// shared by all concrete slabs, and then adds the slab openings.
      /// </summary>
      void SetSlabData(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         // A roof gets no slab and returns here, so the concrete properties and openings further
         // down are never applied to it.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM)
         {
            m_Model.SlabDetails = new LorvaraNoSlab();
            return;
         }

         // Steel decking: the deck comes either from the standard deck list, matched by country
         // and stored id, or from the geometry stored in the file.
         if (cbxFileData.FloorType == LorvaraCbxFloorType.STEEL)
         {
            LorvaraConcreteDeckingSlab slab = new LorvaraConcreteDeckingSlab();
            m_Model.SlabDetails = slab;

            // Only the Filled value marks the deck voids as filled; every other stored value
            // leaves them open.
            slab.DeckVoidsFilled = cbxFileData.Fire_DeckVoids == LorvaraCbxDeckVoid.Filled;
            slab.StandardDeck = cbxFileData.SteelDeck_DeckType == LorvaraCbxDeckType.Standard ? true : false;

            // Standard decks are looked up by the file's deck id, and FindDeckUsingCBXId fills
            // deckname for the message. A null result means the deck is not in the list.
            if (cbxFileData.SteelDeck_DeckType == LorvaraCbxDeckType.Standard)
            {
               String deckname = String.Empty;
               // GetCountry throws NotSupportedException for a country code outside 0 to 4, which
               // aborts the import before any question is asked.
               LorvaraCellBeamSteelDeckResourceData deck = LorvaraCellBeamStandardDeckResourceManager.FindDeckUsingCBXId(cellbeam,
                  GetCountry(cbxFileData.SteelDeck_Country), cbxFileData.SteelDeck_Id, ref deckname);
               // An unknown deck is replaced after a Yes. TR60 and TR80, compared after trimming,
               // move to their TR60+ and TR80+ entries; any other name takes the first standard
               // deck for the country.
               if (deck == null)
               {
                  ApplicationException ex = new ApplicationException(String.Format("The imported file  ({0}) contains a deck profile '{1}' which is not supported in {2}.",
                     m_FileName, deckname, LorvaraCellBeamVersion.GetProductName()));
                  if (WhatToDo != null)
                  {
                     // Text for the question only. The substitution itself is repeated below after
                     // the answer.
                     String newdeck = "first deck in the country list";
                     if (deckname.Trim() == "TR60")
                        newdeck = "TR60+";
                     else if (deckname.Trim() == "TR80")
                        newdeck = "TR80+";
                     if (WhatToDo(0, String.Format("{0}\nDeck will be reset to {1}.\n Do you want to import the file?", ex.Message, newdeck), "Unsupported deck profile found",
                        MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                        throw ex;
                     // Same name test as for the message, so the deck offered in the question is
                     // the one applied.
                     if (deckname.Trim() == "TR60")
                        deck = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(GetCountry(cbxFileData.SteelDeck_Country), "TR60+");
                     else if (deckname.Trim() == "TR80")
                        deck = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(GetCountry(cbxFileData.SteelDeck_Country), "TR80+");
                     else
                        deck = LorvaraCellBeamStandardDeckResourceManager.GetFirstStandardDeckByCountry(GetCountry(cbxFileData.SteelDeck_Country));
                  }
                  else
                     throw ex;
               }
               // Applies the found or substituted deck to the model through the command. The
               // file's sheet thickness, weight, yield strength and continuity then overwrite the
               // corresponding deck values.
               LorvaraCellBeamCommandManager.Instance.CommandResetDeck.Execute(m_Model, deck);

               slab.StandardDeck = true;
               // Standard decks round the thickness to 2 decimals and the weight to 4. The
               // non-standard branch rounds the thickness to 4 and keeps the weight as stored.
               slab.Deck.SheetThickness = Math.Round(cbxFileData.SteelDeck_SheetThickness, 2);
               slab.Deck.Weight = Math.Round(cbxFileData.SteelDeck_Weight, 4);

               slab.Deck.YieldingStrength = cbxFileData.SteelDeck_py;
               slab.Deck.Continuous = cbxFileData.SteelDeck_Continuous;
               // IncludeAsReinf follows the continuity flag. A non-cellbeam file clears it again
               // and shows a notice, without asking.
               slab.Deck.IncludeAsReinf = cbxFileData.SteelDeck_Continuous;
               if (cellbeam == false && slab.Deck.IncludeAsReinf)
               {
                  slab.Deck.IncludeAsReinf = false;
                  MessageBox.Show("The saved data assume the deck as reinforcement. This is not allowed in FENVAVIA. Value changed.", m_FileName);
               }
            }
            else
            {
               // Non-standard decks take the name, thickness, strength, continuity, trough
               // geometry, both overall depths and the weight directly from the file.
               slab.Deck.Name = cbxFileData.SteelDeck_Name;

               slab.Deck.SheetThickness = Math.Round(cbxFileData.SteelDeck_SheetThickness, 4);

               slab.Deck.YieldingStrength = cbxFileData.SteelDeck_py;
               slab.Deck.Continuous = cbxFileData.SteelDeck_Continuous;
               slab.Deck.IncludeAsReinf = cbxFileData.SteelDeck_Continuous;

               slab.Deck.CrestWidth = cbxFileData.SteelDeck_CrestWidth;
               slab.Deck.TroughWidth = cbxFileData.SteelDeck_TroughWidth;
               slab.Deck.TroughSpacing = cbxFileData.SteelDeck_TroughSpacing;

               slab.Deck.OverallDepthExcludingCrestStiffener = cbxFileData.SteelDeck_Depth1;
               slab.Deck.OverallDepthIncludingCrestStiffener = cbxFileData.SteelDeck_Depth2;

               slab.Deck.Weight = cbxFileData.SteelDeck_Weight;
            }

            // Non-cellbeam files get a fixed bearing length of 50. The precast branch below
            // applies the same value.
            if (cellbeam == false)
               slab.BearingLength = 50;
         }

         // Precast units: hollow core with or without topping share one slab class. A unit type
         // other than these or SOLID throws NotSupportedException.
         if (cbxFileData.FloorType == LorvaraCbxFloorType.PRECAST)
         {
            LorvaraPUConcreteSlab slab;
            if (cbxFileData.PCUnit_PCUintType == LorvaraCbxPCUintType.HOLLOWCORE || cbxFileData.PCUnit_PCUintType == LorvaraCbxPCUintType.HOLLOWCOREWITHTOPPING)
            {
               slab = new LorvaraHollowCorePUConcreteSlab();
            }
            else if (cbxFileData.PCUnit_PCUintType == LorvaraCbxPCUintType.SOLID)
            {
               slab = new LorvaraSolidPUConcreteSlab();
            }
            else
               throw new NotSupportedException();

            // Imported precast units are marked non-standard with empty name and manufacturer.
            // UnitDepth and Depth set here are assigned again in the shared block below.
            slab.Standard = false;
            slab.UnitName = "";
            slab.Manufacturer = "";
            slab.UnitWeight = cbxFileData.PCUnit_Weight;
            slab.UnitDepth = cbxFileData.PCUnit_Depth;
            slab.Depth = cbxFileData.PCUnit_Thickness;
            if (cellbeam == false)
               slab.BearingLength = 50;

            m_Model.SlabDetails = slab;
         }

         // A solid slab is the base concrete slab with nothing but the shared properties set
         // below.
         if (cbxFileData.FloorType == LorvaraCbxFloorType.SOLID)
         {
            m_Model.SlabDetails = new LorvaraConcreteSlabBase();
         }

         // For no slab, none of the concrete properties below are set, although any stored
         // openings are still added to this slab.
         if (cbxFileData.FloorType == LorvaraCbxFloorType.NOSLAB)
         {
            m_Model.SlabDetails = new LorvaraNoSlab();
         }

         // The casts below rely on every floor type other than NOSLAB having assigned a
         // LorvaraConcreteSlabBase above. A floor type with no branch would fail on the cast.
         if (cbxFileData.FloorType != LorvaraCbxFloorType.NOSLAB)
         {
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).ConcreteWetDensity = cbxFileData.ConcreteSlab_ConcreteWetDensity;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).CubeStrength = cbxFileData.ConcreteSlab_CubeStrength;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).ConcreteGrade = cbxFileData.ConcreteSlab_CubeStrength + "";
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).AlphaL = cbxFileData.ConcreteSlab_AlphaL;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).AlphaS = cbxFileData.ConcreteSlab_AlphaS;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).ConcreteDryDensity = cbxFileData.ConcreteSlab_ConcreteDryDensity;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).CylinderStrength = cbxFileData.ConcreteSlab_CylinderStrength;

            // A zero cylinder strength is derived by the model. This works only because
            // CubeStrength and the other concrete values were stored on the slab just above.
            if (((LorvaraConcreteSlabBase)m_Model.SlabDetails).CylinderStrength == 0)
               ((LorvaraConcreteSlabBase)m_Model.SlabDetails).CylinderStrength = m_Model.CalcConcreteCylinderStrength();


            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).Depth = cbxFileData.ConcreteSlab_Depth;
            // For precast slabs the shared Depth is replaced by the unit thickness. UnitDepth
            // becomes the overall concrete depth minus that thickness: an overall depth of 200
            // with a thickness of 150 gives 50.
            if (cbxFileData.FloorType == LorvaraCbxFloorType.PRECAST)
               ((LorvaraPUConcreteSlab)m_Model.SlabDetails).Depth = cbxFileData.PCUnit_Thickness;
            if (cbxFileData.FloorType == LorvaraCbxFloorType.PRECAST)
               ((LorvaraPUConcreteSlab)m_Model.SlabDetails).UnitDepth = (cbxFileData.ConcreteSlab_Depth - cbxFileData.PCUnit_Thickness);

            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).MeshType = cbxFileData.ConcreteSlab_MeshType;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).MeshArea = cbxFileData.ConcreteSlab_MeshArea;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).Meshpy = cbxFileData.ConcreteSlab_Meshpy;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).ConcreteType = cbxFileData.ConcreteSlab_ConcreteType == LorvaraCbxConcreteType.LWC ? LorvaraConcreteType.Lightweight : LorvaraConcreteType.Normal;
            ((LorvaraConcreteSlabBase)m_Model.SlabDetails).EnPlugType = cbxFileData.fenvavia_plug_type == LorvaraFenvavia_en_plug_type.EnlargedPlugs ? true : false;
         }

         // A null opening list counts as zero openings, and then nothing is added.
         Int32 openingsCnt = (cbxFileData.SlabOpenings == null ? 0 : cbxFileData.SlabOpenings.Count);
         // For a roof the method has already returned, so openings are only added for the floor
         // slab types.
         if (openingsCnt > 0 && m_Model.SlabDetails != null)
         {
            // The openings collection is created only if the slab has none. New openings are
            // appended to any that the slab already holds.
            if (m_Model.SlabDetails.SlabOpenings == null)
            {
               m_Model.SlabDetails.SlabOpenings = new LorvaraObjCollectionBase<LorvaraSlabOpening>();
            }

            for (Int32 i = 0; i < openingsCnt; i++)
            {
               var opening = new LorvaraSlabOpening();
               opening.X = cbxFileData.SlabOpenings[i].X;
               opening.Width = cbxFileData.SlabOpenings[i].Width;
               opening.Length = cbxFileData.SlabOpenings[i].Length;
               opening.Y = cbxFileData.SlabOpenings[i].Y;
               // Side 1 as the export writes it, and any other stored value means side 2.
               opening.Side = cbxFileData.SlabOpenings[i].Side == 1 ? LorvaraSlabOpeningSide.Side1 : LorvaraSlabOpeningSide.Side2;
               m_Model.SlabDetails.SlabOpenings.Add(opening);
            }
         }

      }

      /// <summary>
      /// Converts each area load with kNOverM2ToNOverMM2 and rounds the three ratios and limits to
      /// 2 decimals. It then applies the roof and floor restrictions.
      /// </summary>
      void SetPlanLoadData(LorvaraCellBeamCbxFileData cbxFileData)
      {
         // The imposed load reduction flag is copied unconverted, and the roof check below may
         // clear it.
         m_Model.ImposedOccupancyLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_Imposedoccupancy);
         m_Model.ImposedPartitionsLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_ImposedPartitions);
         m_Model.ImposedLoadReduction = cbxFileData.BeamLoad_FloorLoads_ImposedLoadReduction;

         m_Model.ConstructionLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_ImposedConstruction);
         m_Model.WindUpLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_WindUp);
         m_Model.WindDownLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_WindDown);
         m_Model.SnowLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_Snow);

         m_Model.CeilingServiecesFinishesLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_CeilingServiecesFinishes);
         m_Model.NonStrcturalScreedLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_NonStrcturalScreed);
         m_Model.MinDeadLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(cbxFileData.BeamLoad_FloorLoads_MinDead);

         // These rounded values are the ones the roof check compares with zero, so a stored 0.001
         // rounds to 0 and raises no question.
         m_Model.ImposedAsPermanentRatio = Math.Round(cbxFileData.BeamLoad_FloorLoads_ImposedAsPermanentRatio, 2);
         m_Model.NaturalFreqLimit = Math.Round(cbxFileData.BeamLoad_FloorLoads_NaturalFreqLimit, 2);
         m_Model.ImposedDeflectionLimit = Math.Round(cbxFileData.BeamLoad_FloorLoads_ImposedDeflectionLimit, 2);

         // For roofs, each of the three values is checked in turn with its own question. A No at
         // any question throws, while the resets already accepted stay on the model.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM)
         {
            ApplicationException ex = new ApplicationException(String.Format("The imported file  ({0}) contains some input data which is not applicable to roof construction.", m_FileName));
            if (WhatToDo != null)
            {
               String msg = "{0} in the imported file  ({1}) is not {2}. Value will be reset to default for roof construction";
               // The ApplicationException thrown on a No carries the general roof message, not the
               // specific text shown in the question.
               if (m_Model.ImposedAsPermanentRatio != 0)
               {
                  String msg2 = String.Format(msg, "'Imposed as Permanent Ratio'", m_FileName, "zero");
                  if (WhatToDo(0, msg2, "Unexpected data",
                      MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                     throw ex;
                  m_Model.ImposedAsPermanentRatio = 0;
               }
               if (m_Model.NaturalFreqLimit != 0)
               {
                  String msg2 = String.Format(msg, "'Natural Frequency Limit'", m_FileName, "zero");
                  if (WhatToDo(0, msg2, "Unexpected data",
                      MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                     throw ex;
                  m_Model.NaturalFreqLimit = 0;
               }
               // The imposed load reduction must be off for roofs; the question is only asked when
               // it was stored as true.
               if (m_Model.ImposedLoadReduction)
               {
                  String msg2 = String.Format(msg, "'Imposed Load Reduction'", m_FileName, "false");
                  if (WhatToDo(0, msg2, "Unexpected data",
                      MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                     throw ex;
                  m_Model.ImposedLoadReduction = false;
               }
            }
            else
               throw ex;
         }

         // Floors drop the wind, snow and minimum dead loads, and roofs drop the construction
         // load. Any other construction type throws NotSupportedException here, after the earlier
         // steps have already written to the model.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.FLOOR)
         {
            m_Model.WindDownLoad = 0;
            m_Model.WindUpLoad = 0;
            m_Model.SnowLoad = 0;
            m_Model.MinDeadLoad = 0;
         }
         else if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM)
         {
            m_Model.ConstructionLoad = 0;
         }
         else
            throw new NotSupportedException();
      }

      /// <summary>
      /// Walks the stored combinations in order and adds one load case for each non-empty one. Its
      /// number is the 1-based position in the file, so skipped combinations leave gaps: if the
      /// second of three is empty, the numbers are 1 and 3.
      /// </summary>
      void SetLoadCombinations(LorvaraCellBeamCbxFileData cbxFileData)
      {
         // A combination whose factor type is none of the three handled types is skipped without a
         // message.
         for (Int32 i = 0; i < cbxFileData.LoadCombinations.Count; i++)
         {
            LorvaraCbxLoadCombination ploadcombination = cbxFileData.LoadCombinations[i];

            // Emptiness is tested on the raw, unrounded factors.
            if (IsCbxCombinationEmpty(ploadcombination))
               continue;

            // Ultimate and fire types are both ULS, with the persistent and fire situations;
            // serviceability becomes SLS persistent.
            if (ploadcombination.PartialSafetyFactorType == LorvaraCbxPartialSafetyFactorType.ULTIMATE)
               AddCombination(cbxFileData, i + 1, LorvaraDesignSituation.Persistant,
                  LorvaraLimitState.ULS, ploadcombination);
            else if (ploadcombination.PartialSafetyFactorType == LorvaraCbxPartialSafetyFactorType.FIRE)
               AddCombination(cbxFileData, i + 1, LorvaraDesignSituation.Fire,
                  LorvaraLimitState.ULS, ploadcombination);
            else if (ploadcombination.PartialSafetyFactorType == LorvaraCbxPartialSafetyFactorType.SERVICIBILITY)
               AddCombination(cbxFileData, i + 1, LorvaraDesignSituation.Persistant,
                  LorvaraLimitState.SLS, ploadcombination);
         }
      }

      /// <summary>
      /// A combination counts as empty only when the dead, live, snow, superimposed dead, wind down
      /// and wind up factors are all zero. A single non-zero factor keeps it.
      /// </summary>
      static Boolean IsCbxCombinationEmpty(LorvaraCbxLoadCombination cbxLoadCombination)
      {
         if (cbxLoadCombination.SafetyPartialDeadFactor == 0 && cbxLoadCombination.SafetyPartialLiveFactor == 0
            && cbxLoadCombination.SafetyPartialSnowFactor == 0 && cbxLoadCombination.SafetyPartialSuperDead == 0
            && cbxLoadCombination.SafetyPartialWindDownFactor == 0 && cbxLoadCombination.SafetyPartialWindUpFactor == 0
            && cbxLoadCombination.SafetyPartialDeadFactor == 0)
            return true;
         else
            return false;
      }

      /// <summary>
      /// Builds one load combination from the stored factors, wraps it in a new load case and
      /// appends that case to the model. It may change factors first for floor construction.
      /// </summary>
      void AddCombination(LorvaraCellBeamCbxFileData cbxFileData, Int32 No, LorvaraDesignSituation designSituation, LorvaraLimitState limitState, LorvaraCbxLoadCombination cbxLoadCombination)
      {
         LorvaraLoadCombination pCombination = new LorvaraLoadCombination();
         pCombination.No = No;
         pCombination.DesignSituation = designSituation;
         pCombination.LimitState = limitState;
         // Every factor is rounded to 2 decimals, so 1.355 and 1.35 both become 1.35 before any
         // floor restriction is applied.
         pCombination.SafetyPartialDeadFactor = Math.Round(cbxLoadCombination.SafetyPartialDeadFactor, 2);
         pCombination.SafetyPartialLiveFactor = Math.Round(cbxLoadCombination.SafetyPartialLiveFactor, 2);
         pCombination.SafetyPartialNormalSnowFactor = Math.Round(cbxLoadCombination.SafetyPartialSnowFactor, 2);
         pCombination.SafetyPartialSuperDeadFactor = Math.Round(cbxLoadCombination.SafetyPartialSuperDead, 2);
         pCombination.SafetyPartialWindDownFactor = Math.Round(cbxLoadCombination.SafetyPartialWindDownFactor, 2);
         pCombination.SafetyPartialWindUpFactor = Math.Round(cbxLoadCombination.SafetyPartialWindUpFactor, 2);

         // A stored dead factor of -99 is compared before rounding and is replaced by a dead
         // factor of 1 with UseMinDeadLoad set.
         if (cbxLoadCombination.SafetyPartialDeadFactor == -99)
         {
            pCombination.SafetyPartialDeadFactor = 1;
            pCombination.UseMinDeadLoad = true;
         }

         // The combination is assigned to the load case before the floor checks, but those checks
         // only change fields of the same combination object.
         LorvaraLoadCaseBase pLoadCase = new LorvaraLoadCaseBase();
         pLoadCase.LoadCombination = pCombination;

         // UseMinDeadLoad can only be true here after the -99 case, so this notice appears only
         // for floor files with that stored dead factor, and the dead factor stays at 1.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.FLOOR && pCombination.UseMinDeadLoad)
         {
            pCombination.UseMinDeadLoad = false;
            MessageBox.Show("The min. dead load is not permitted for floor construction so it will be ignored for load combination No." + pCombination.No, m_FileName);
         }

         // For floors, any non-zero snow or wind factor clears all three of them together, with
         // one notice per combination.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.FLOOR)
         {
            if (pCombination.SafetyPartialNormalSnowFactor != 0 || pCombination.SafetyPartialWindUpFactor != 0 || pCombination.SafetyPartialWindDownFactor != 0)
            {
               pCombination.SafetyPartialNormalSnowFactor = 0;
               pCombination.SafetyPartialWindUpFactor = 0;
               pCombination.SafetyPartialWindDownFactor = 0;
               MessageBox.Show("The snow and wind partial factors can't be set to >0 for floor construction so they will be set to zero for load combination No." + pCombination.No, m_FileName);
            }
         }
         // The load case is appended whether or not any floor correction was made.
         m_Model.LoadCases.Add(pLoadCase);
      }

      /// <summary>
      /// Copies the stud zones, dimensions, strength, name, type, spacings and counts per trough or
      /// group onto a new arrangement on the beam.
      /// </summary>
      void SetStudArrangmentData(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         // There are no studs for a roof or for no slab, and none for a non-composite non-cellbeam
         // file. CheckStudDataConsistency returns on the same conditions.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM ||
            cbxFileData.FloorType == LorvaraCbxFloorType.NOSLAB)
            return;

         if (!cellbeam && cbxFileData.DesignType == LorvaraCbxDesignType.NONCOMPOSITE)
            return;

         // The new arrangement replaces any that the beam already had.
         LorvaraBeamElement beam = m_Model.CellBeam;
         beam.StudArrangement = new LorvaraStudArrangement();
         // Zone lengths are rounded to 0.1. CheckStudDataConsistency still checks the file's raw
         // lengths, not these rounded ones.
         beam.StudArrangement.ZoneLengths = new Double[cbxFileData.StudArrangement_zlen.Length];
         for (int i = 0; i < cbxFileData.StudArrangement_zlen.Length; i++)
         {
            beam.StudArrangement.ZoneLengths[i] = Math.Round(cbxFileData.StudArrangement_zlen[i], 1);
         }
         beam.StudArrangement.Height = cbxFileData.StudArrangement_h;
         beam.StudArrangement.Diameter = cbxFileData.StudArrangement_dia;
         beam.StudArrangement.UltimateTensileStrength = cbxFileData.StudArrangement_fu;
         // Trimmed so that padding in the stored name does not carry into the model.
         beam.StudArrangement.Name = cbxFileData.StudArrangement_name.Trim();
         // A stud type other than HVB or NELSON leaves the default Type of the new arrangement.
         if (cbxFileData.StudArrangement_stud_Type == LorvaraCbxStudType.HVB)
            beam.StudArrangement.Type = LorvaraStudType.HVB;
         if (cbxFileData.StudArrangement_stud_Type == LorvaraCbxStudType.NELSON)
            beam.StudArrangement.Type = LorvaraStudType.Nelson;

         // The spacing array is assigned by reference, so the model and the parsed data share the
         // same array.
         beam.StudArrangement.Spacings = cbxFileData.StudArrangement_s;
         // A count counts as a whole number when its fractional part is within 100 times
         // Double.Epsilon of zero. Any other value leads to the question, and a Yes continues to
         // the mapping below.
         if (!cbxFileData.StudArrangement_NoPT.All(x => Math.Abs(x % 1) <= Double.Epsilon * 100))
         {
            String err = string.Format("The imported file ({0}) contains decimal value for the number of studs per group.", m_FileName);
            ApplicationException ex = new ApplicationException(err);
            if (WhatToDo != null)
            {
               if (WhatToDo(0, err + " Value will be rounded to the nearest acceptable integer number.\n Do you want to import the file?",
                  "studs number per group", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                  throw ex;
            }
            else
               throw ex;
         }
         // Counts up to 1 become 1, and every larger count becomes 2: 0 gives 1, 1.4 gives 2 and 3
         // gives 2.
         beam.StudArrangement.NumberInTroughOrGroup = cbxFileData.StudArrangement_NoPT.Select(x => x <= 1 ? 1.0 : 2.0).ToArray();
      }

      /// <summary>
      /// Rebuilds the beam's restraints from the stored top, bottom and axial types, default
      /// spacings and restraint points. Non-cellbeam files then copy the top restraints onto the
      /// bottom.
      /// </summary>
      void SetRestraintData(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         // A new restraints object replaces any that the beam already had.
         LorvaraBeamElement beam = m_Model.CellBeam;
         beam.Restraints = new LorvaraBeamRestraints();

         if (cbxFileData.BeamRestraint.TopRestraintType == LorvaraCbxRestraintType.FULL)
            beam.Restraints.TopType = LorvaraBeamRestraintType.Full;
         else if (cbxFileData.BeamRestraint.TopRestraintType == LorvaraCbxRestraintType.PARTIAL)
            beam.Restraints.TopType = LorvaraBeamRestraintType.Partial;
         else if (cbxFileData.BeamRestraint.TopRestraintType == LorvaraCbxRestraintType.OFF)
            beam.Restraints.TopType = LorvaraBeamRestraintType.Off;

         if (cbxFileData.BeamRestraint.BottomRestraintType == LorvaraCbxRestraintType.FULL)
            beam.Restraints.BottomType = LorvaraBeamRestraintType.Full;
         else if (cbxFileData.BeamRestraint.BottomRestraintType == LorvaraCbxRestraintType.PARTIAL)
            beam.Restraints.BottomType = LorvaraBeamRestraintType.Partial;
         else if (cbxFileData.BeamRestraint.BottomRestraintType == LorvaraCbxRestraintType.OFF)
            beam.Restraints.BottomType = LorvaraBeamRestraintType.Off;

         if (cbxFileData.BeamRestraint.AxialRestraintType == LorvaraCbxRestraintType.FULL)
            beam.Restraints.AxialType = LorvaraBeamRestraintType.Full;
         else if (cbxFileData.BeamRestraint.AxialRestraintType == LorvaraCbxRestraintType.PARTIAL)
            beam.Restraints.AxialType = LorvaraBeamRestraintType.Partial;
         else if (cbxFileData.BeamRestraint.AxialRestraintType == LorvaraCbxRestraintType.OFF)
            beam.Restraints.AxialType = LorvaraBeamRestraintType.Off;

         // The counts size the arrays created below, so each stored restraint point gets one
         // entry.
         Int32 topRestraintNo = cbxFileData.BeamRestraint.TopRestraintsInfo.Length;
         Int32 bottomRestraintNo = cbxFileData.BeamRestraint.BottomRestraintsInfo.Length;
         Int32 axialRestraintNo = cbxFileData.BeamRestraint.AxialRestraintsInfo.Length;

         beam.Restraints.DefaultAxialSpacing = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.AxialDefaultSpacing);
         beam.Restraints.DefaultBottomSpacing = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.BottomDefaultSpacing);
         beam.Restraints.DefaultTopSpacing = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.TopDefaultSpacing);

         // Arrays are created at their final size and then filled with positions converted by
         // MToMM and effective length factors copied unchanged.
         beam.Restraints.Axial = LorvaraRestraintData.CreateArray(axialRestraintNo);
         beam.Restraints.Bottom = LorvaraRestraintData.CreateArray(bottomRestraintNo);
         beam.Restraints.Top = LorvaraRestraintData.CreateArray(topRestraintNo);
         // A stored restraint type other than FULL, PARTIAL or OFF leaves the default type of the
         // new restraints object.
         for (Int32 i = 0; i < topRestraintNo; i++)
         {
            beam.Restraints.Top[i].x = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.TopRestraintsInfo[i].DistanceFromLHS);
            beam.Restraints.Top[i].k = cbxFileData.BeamRestraint.TopRestraintsInfo[i].EffectiveLengthFactor;
         }

         for (Int32 i = 0; i < bottomRestraintNo; i++)
         {
            beam.Restraints.Bottom[i].x = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.BottomRestraintsInfo[i].DistanceFromLHS);
            beam.Restraints.Bottom[i].k = cbxFileData.BeamRestraint.BottomRestraintsInfo[i].EffectiveLengthFactor;
         }

         for (Int32 i = 0; i < axialRestraintNo; i++)
         {
            beam.Restraints.Axial[i].x = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.AxialRestraintsInfo[i].DistanceFromLHS);
            beam.Restraints.Axial[i].k = cbxFileData.BeamRestraint.AxialRestraintsInfo[i].EffectiveLengthFactor;
         }
         // Non-cellbeam files ignore the stored bottom type and bottom points and mirror the top
         // instead. The default bottom spacing keeps its stored value.
         if (!cellbeam)
         {
            // The bottom array is recreated from the top count, so a file with 3 top points and 1
            // bottom point ends with 3 bottom points.
            beam.Restraints.BottomType = beam.Restraints.TopType;
            beam.Restraints.Bottom = LorvaraRestraintData.CreateArray(topRestraintNo);
            for (Int32 i = 0; i < topRestraintNo; i++)
            {
               beam.Restraints.Bottom[i].x = LorvaraUnitConverter.MToMM(cbxFileData.BeamRestraint.TopRestraintsInfo[i].DistanceFromLHS);
               beam.Restraints.Bottom[i].k = cbxFileData.BeamRestraint.TopRestraintsInfo[i].EffectiveLengthFactor;
            }
         }

      }

      /// <summary>
      /// Sets the span, the propping, the cantilever and edge flags, and for cellbeam files the
      /// composite flag. BuildBeamModel later overwrites that composite flag with
      /// IsCompositeDesign.
      /// </summary>
      void SetGeneralBeamData(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         LorvaraBeamElement beam = m_Model.CellBeam;
         // SetProfileData copies this converted span onto the new profile, so this method must run
         // first.
         beam.Span = LorvaraUnitConverter.MToMM(cbxFileData.BeamSpan);
         beam.Propped = cbxFileData.Propped;
         // Only the CANTILEVER support type sets the flag; every other stored type means no
         // cantilever.
         beam.Cantilever = cbxFileData.SupportType == LorvaraCbxSupportType.CANTILEVER ? true : false;
         beam.EdgeElement = cbxFileData.BeamLocation == LorvaraCbxBeamLocation.EDGE ? true : false;

         // Non-cellbeam files leave CompositeDesign unchanged here.
         if (cellbeam)
            beam.CompositeDesign = cbxFileData.DesignType == LorvaraCbxDesignType.COMPOSITE ? true : false;
      }

      /// <summary>
      /// Adds each stored point or distributed load to the beam as an external load with its load
      /// source, then sets the support forces and moments. Negative values first lead to one
      /// question for the whole file.
      /// </summary>
      void SetDirectLoad(LorvaraCellBeamCbxFileData cbxFileData)
      {
         LorvaraBeamElement beam = m_Model.CellBeam;
         // A Yes continues the import, and the loop below then replaces each negative value with
         // zero.
         if (HasNegativeAddLoad(cbxFileData.BeamLoad_Loads))
         {
            ApplicationException ex = new ApplicationException("The imported file contains Negative additional loads");
            if (WhatToDo != null)
            {
               if (WhatToDo(0, "The imported file (" + m_FileName + ") contains negative loads.\nNegative additional loads are not supported in the current version of Cellbeam.\n The loads will be reset to zero.\n Do you want to import the file?", "Negative additional loads found",
                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                  throw ex;
            }
            else
               throw ex;
         }

         // Loads of a type other than point or distributed are skipped and never reach the beam.
         for (Int32 i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
         {
            LorvaraCbxLoad cbxload = cbxFileData.BeamLoad_Loads[i];
            LorvaraLoadBase sciload;
            Double temp;
            // Point loads are converted with kNToN and their positions with MToMM.
            if (cbxload.GetLoadType() == LorvaraCbxLoad.CbxLoadType.Point)
            {
               sciload = new LorvaraPointLoad();
               // Negative values are clamped to zero: a stored value of -5 becomes 0 and a stored
               // value of 12 stays 12 before conversion.
               temp = ((LorvaraCbxPointLoad)cbxload).Value < 0 ? 0 : ((LorvaraCbxPointLoad)cbxload).Value;
               ((LorvaraPointLoad)sciload).Value = LorvaraUnitConverter.kNToN(temp);
               ((LorvaraPointLoad)sciload).Location = LorvaraUnitConverter.MToMM(((LorvaraCbxPointLoad)cbxload).Location);
            }
            else if (cbxload.GetLoadType() == LorvaraCbxLoad.CbxLoadType.Distributed)
            {
               sciload = new LorvaraDistributedLoad();
               // Each end of a distributed load is clamped on its own, so a load of -2 to 4
               // becomes 0 to 4 before kNOverMToNOverMM.
               temp = ((LorvaraCbxDistributedLoad)cbxload).Value1 < 0 ? 0 : ((LorvaraCbxDistributedLoad)cbxload).Value1;
               ((LorvaraDistributedLoad)sciload).Value1 = LorvaraUnitConverter.kNOverMToNOverMM(temp);

               temp = ((LorvaraCbxDistributedLoad)cbxload).Value2 < 0 ? 0 : ((LorvaraCbxDistributedLoad)cbxload).Value2;
               ((LorvaraDistributedLoad)sciload).Value2 = LorvaraUnitConverter.kNOverMToNOverMM(temp);

               ((LorvaraDistributedLoad)sciload).Location1 = LorvaraUnitConverter.MToMM(((LorvaraCbxDistributedLoad)cbxload).Location1);
               ((LorvaraDistributedLoad)sciload).Location2 = LorvaraUnitConverter.MToMM(((LorvaraCbxDistributedLoad)cbxload).Location2);
            }
            else
               continue;

            // A loading type matching none of these tests leaves the default LoadSource of the new
            // load.
            if (cbxload.LoadingType == LorvaraCbxLoadingType.Dead)
               sciload.LoadSource = LorvaraLoadSource.Dead;
            if (cbxload.LoadingType == LorvaraCbxLoadingType.SuperDead)
               sciload.LoadSource = LorvaraLoadSource.SuperImposedDead;
            if (cbxload.LoadingType == LorvaraCbxLoadingType.Construction)
               sciload.LoadSource = LorvaraLoadSource.Construction;
            if (cbxload.LoadingType == LorvaraCbxLoadingType.Live)
               sciload.LoadSource = LorvaraLoadSource.Live;
            if (cbxload.LoadingType == LorvaraCbxLoadingType.Snow)
               sciload.LoadSource = LorvaraLoadSource.NormalSnow;
            if (cbxload.LoadingType == LorvaraCbxLoadingType.WindUp)
               sciload.LoadSource = LorvaraLoadSource.WindUp;
            if (cbxload.LoadingType == LorvaraCbxLoadingType.WindDown)
               sciload.LoadSource = LorvaraLoadSource.WindDown;

            // Every imported load is marked External, whatever its source.
            sciload.LoadType = LorvaraLoadType.External;
            // Loads are appended through AddAdditionalLoad, which does not clear loads the beam
            // already holds.
            beam.AddAdditionalLoad(sciload);
         }

         // Passes axial force and left and right end moments for each load source in turn,
         // converted with kNToN and kNMToNMM. Three literal zeros fill the group of three
         // arguments between snow and wind up.
         beam.SetSupportForcesAndMoments(LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_Dead), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_Dead),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_Dead), LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_Live), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_Live),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_Live), LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_SuperDead),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_SuperDead), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_SuperDead),
            LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_Construction), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_Construction),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_Construction), LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_Snow),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_Snow), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_Snow), 0, 0, 0,
            LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_WindUp), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_WindUp),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_WindUp), LorvaraUnitConverter.kNToN(cbxFileData.BeamLoad_Axial_WindDown),
            LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_LeftEndMoment_WindDown), LorvaraUnitConverter.kNMToNMM(cbxFileData.BeamLoad_RightEndMoment_WindDown));
      }

      /// <summary>
      /// Creates the web profile controller for the stored geometry and sets its grades, opening
      /// layout and section dimensions. It then sets the tee depths and taper or curve values,
      /// checks the opening count, and sets the stiffeners for each opening.
      /// </summary>
      void SetProfileData(LorvaraCellBeamCbxFileData cbxFileData)
      {
         LorvaraBeamElement beam = m_Model.CellBeam;

         LorvaraCellBeamSingleSegmentGeometryProfileController profile;
         // Each of the four stored geometries maps to one controller type, and any other value
         // throws NotSupportedException.
         if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.PRISMATIC)
         {
            profile = CreateNew(LorvaraCellBeamProfileGeometryType.SinglePrismatic);
         }
         else if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.CURVED)
         {
            profile = CreateNew(LorvaraCellBeamProfileGeometryType.Curved);
         }
         else if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.SINGLETAPER)
         {
            profile = CreateNew(LorvaraCellBeamProfileGeometryType.SingleTaper);
         }
         else if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.DOUBLETAPER)
         {
            profile = CreateNew(LorvaraCellBeamProfileGeometryType.DoubleTaper);
         }
         else
            throw new NotSupportedException();


         // The profile is attached to the beam before it is filled, so the beam holds the same
         // object that the later steps change.
         beam.GeometryProfile = profile;
         profile.Span = beam.Span;
         // GetGrade throws NotSupportedException for an unparsable grade name, which aborts the
         // import.
         profile.TopSecGradeType = GetGrade(cbxFileData.BeamTopTeeSection_Grade_Name);
         profile.BotSecGradeType = GetGrade(cbxFileData.BeamBotTeeSection_Grade_Name);
         // Diameter, spacing and first opening position come from the first cell; a beam with no
         // cells keeps those of the new profile.
         if (cbxFileData.Cells.Count > 0)
         {
            // The diameter, spacing and first opening position are cast to Double from the first
            // stored cell.
            profile.Diameter = (Double)cbxFileData.Cells[0].Diameter;
            profile.Spacing = (Double)cbxFileData.Cells[0].Spacing;
            profile.FirstWebOpeningDistanceToLeftSupport = (Double)cbxFileData.Cells[0].DistanceFromLeftSupport;
         }
         // The profile derives its own opening layout. A check further down makes sure its count
         // still matches the file.
         profile.WebOpeningTotalNumber = cbxFileData.Cells.Count;


         // Non-standard beams take their flange and web dimensions from the file, each rounded to
         // 0.1, with manual cutting.
         if (cbxFileData.BeamType == LorvaraCbxBeamType.NONSTANDARD)
         {
            profile.CuttingType = LorvaraCellBeamProfileCuttingType.Manual;

            // Rounding to 0.1 turns 12.74 into 12.7 before SetSecDim receives the value.
            Double TopBeam_flange_width = Math.Round(cbxFileData.BeamTopTeeSection_CrossSection_bf, 1);
            Double TopBeam_flange_thick = Math.Round(cbxFileData.BeamTopTeeSection_CrossSection_tf, 1);
            Double TopBeam_web_thick = Math.Round(cbxFileData.BeamTopTeeSection_CrossSection_tw, 1);
            Double TopBeam_root_rad = Math.Round(cbxFileData.BeamTopTeeSection_CrossSection_rr, 1);

            Double BotBeam_flange_width = Math.Round(cbxFileData.BeamBotTeeSection_CrossSection_bf, 1);
            Double BotBeam_flange_thick = Math.Round(cbxFileData.BeamBotTeeSection_CrossSection_tf, 1);
            Double BotBeam_web_thick = Math.Round(cbxFileData.BeamBotTeeSection_CrossSection_tw, 1);
            Double BotBeam_root_rad = Math.Round(cbxFileData.BeamBotTeeSection_CrossSection_rr, 1);

            // Top values come first, then bottom, each in the order flange width, flange
            // thickness, web thickness, root radius.
            profile.SetSecDim(TopBeam_flange_width, TopBeam_flange_thick, TopBeam_web_thick, TopBeam_root_rad,
               BotBeam_flange_width, BotBeam_flange_thick, BotBeam_web_thick, BotBeam_root_rad);
         }
         else
         {
            // Standard beams are cut from rolled sections that are looked up by type and table
            // index.
            profile.CuttingType = LorvaraCellBeamProfileCuttingType.FromSection;

            // UB and UC give combined type flags here; the narrowing to one type happens after the
            // lookup below.
            LorvaraCrossSectionType TopSecType = GetSecType(cbxFileData.BeamTopTeeSection_CrossSection_RolledBeamType);
            LorvaraCrossSectionType BotSecType = GetSecType(cbxFileData.BeamBotTeeSection_CrossSection_RolledBeamType);
            // The stored index passes through GetTableIndexFromCBXIndex, so for the UC group a
            // stored 35 is looked up as 32.
            Int32 topTableIndex = GetTableIndexFromCBXIndex(cbxFileData.BeamTopTeeSection_CrossSection_index, TopSecType);
            LorvaraCellBeamUCrossSecResourceData Top_cs = LorvaraCellBeamCrossSectionResourceManager.GetSection(TopSecType, topTableIndex);
            Int32 botTableIndex = GetTableIndexFromCBXIndex(cbxFileData.BeamBotTeeSection_CrossSection_index, BotSecType);
            LorvaraCellBeamUCrossSecResourceData Bot_cs = LorvaraCellBeamCrossSectionResourceManager.GetSection(BotSecType, botTableIndex);

            // If either section is missing, the question names the missing size: both missing
            // gives the top and bottom sizes joined by a bar, one missing gives only that size.
            if (Top_cs == null || Bot_cs == null)
            {
               String SecName = cbxFileData.BeamTopTeeSection_CrossSection_size + "|" + cbxFileData.BeamBotTeeSection_CrossSection_size;
               if (Bot_cs != null)
                  SecName = cbxFileData.BeamTopTeeSection_CrossSection_size;
               else if (Top_cs != null)
                  SecName = cbxFileData.BeamBotTeeSection_CrossSection_size;
               ApplicationException ex = new ApplicationException(String.Format("The imported file  ({0}) contains a cross section '{1}' which is not supported in {2}.",
                  m_FileName, SecName, LorvaraCellBeamVersion.GetProductName()));
               if (WhatToDo != null)
               {
                  if (WhatToDo(0, String.Format("{0}\nUnsupported cross sections will be reset to first in the category list.\n Do you want to import the file?", ex.Message), "Unsupported cross section(s) found",
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                     throw ex;
                  // After a Yes, each missing section falls back to table index 1 of its type,
                  // while a section that was found is kept.
                  if (Top_cs == null)
                     Top_cs = LorvaraCellBeamCrossSectionResourceManager.GetSection(TopSecType, 1);
                  if (Bot_cs == null)
                     Bot_cs = LorvaraCellBeamCrossSectionResourceManager.GetSection(BotSecType, 1);
               }
               else
                  throw ex;
            }
            // The indices are taken from the resolved sections, so a fallback section contributes
            // its own table index instead of the stored one.
            topTableIndex = Top_cs.TableIndex;
            botTableIndex = Bot_cs.TableIndex;

            //Add advanceuk only support
            if (Top_cs.SectionType.IsUB())
               TopSecType = Top_cs.SectionType.IsAdvanceUKBOnly() ? LorvaraCrossSectionType.AdvanceUKB : LorvaraCrossSectionType.UKB;
            // The UB and UC tests replace the combined flags from GetSecType with the single type
            // of the resolved section. Types other than UB and UC keep their GetSecType value.
            if (Bot_cs.SectionType.IsUB())
               BotSecType = Bot_cs.SectionType.IsAdvanceUKBOnly() ? LorvaraCrossSectionType.AdvanceUKB : LorvaraCrossSectionType.UKB;

            if (Top_cs.SectionType.IsUC())
               TopSecType = Top_cs.SectionType.IsAdvanceUKCOnly() ? LorvaraCrossSectionType.AdvanceUKC : LorvaraCrossSectionType.UKC;
            if (Bot_cs.SectionType.IsUC())
               BotSecType = Bot_cs.SectionType.IsUC() && Bot_cs.SectionType.IsAdvanceUKCOnly() ? LorvaraCrossSectionType.AdvanceUKC : LorvaraCrossSectionType.UKC;

            // Receives the narrowed types and the resolved table indices for top and bottom.
            profile.SetSecDim(TopSecType, topTableIndex, BotSecType, botTableIndex);
         }

         // The left depths start at zero so that they can be passed by reference to
         // GetTeeSectionMaxDepths.
         Double lTopDepth = 0, lBotDepth = 0, rTopDepth, rBotDepth;
         // Beams of the STANDARDS type take the maximum tee depths from the profile with the
         // argument true, with the same depth at both ends.
         if (cbxFileData.BeamType == LorvaraCbxBeamType.STANDARDS)
         {
            profile.GetTeeSectionMaxDepths(true, ref lTopDepth, ref lBotDepth);
            rTopDepth = lTopDepth;
            rBotDepth = lBotDepth;
         }
         else
         {
            lBotDepth = Math.Round(cbxFileData.OverallBotTeeLeftEndDepth, 1);
            rBotDepth = Math.Round(cbxFileData.OverallBotTeeRightEndDepth, 1);

            lTopDepth = Math.Round(cbxFileData.OverallTopTeeLeftEndDepth, 1);
            rTopDepth = Math.Round(cbxFileData.OverallTopTeeRightEndDepth, 1);

            // For other beams, a zero in any of the four stored depths, after rounding to 0.1,
            // discards all four. They are then replaced by the maximum depths from the false call,
            // equal at both ends.
            if (lBotDepth == 0 || rBotDepth == 0 || lTopDepth == 0 || rTopDepth == 0)
            {
               profile.GetTeeSectionMaxDepths(false, ref lTopDepth, ref lBotDepth);
               rTopDepth = lTopDepth;
               rBotDepth = lBotDepth;
            }
         }

         // Curved profiles take the radius and support offset converted with MToMM, together with
         // the four tee depths.
         if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.CURVED)
         {
            LorvaraCellBeamCurvedGeometryProfileController curvedprofile = (LorvaraCellBeamCurvedGeometryProfileController)profile;
            // The cast is valid because CreateNew made a curved controller for the CURVED
            // geometry.
            curvedprofile.Radius = LorvaraUnitConverter.MToMM(cbxFileData.CurvedOuterRadius);
            curvedprofile.SupportOffset = LorvaraUnitConverter.MToMM(cbxFileData.Offset);
            curvedprofile.BotTeeLeftDepth = lBotDepth;
            curvedprofile.BotTeeRightDepth = rBotDepth;
            curvedprofile.TopTeeLeftDepth = lTopDepth;
            curvedprofile.TopTeeRightDepth = rTopDepth;
         }

         if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.PRISMATIC)
         {
            LorvaraCellBeamSinglePrismaticGeometryProfileController prismaticprofile = (LorvaraCellBeamSinglePrismaticGeometryProfileController)profile;
            prismaticprofile.BotTeeLeftDepth = lBotDepth;
            prismaticprofile.BotTeeRightDepth = rBotDepth;
            prismaticprofile.TopTeeLeftDepth = lTopDepth;
            prismaticprofile.TopTeeRightDepth = rTopDepth;
         }


         // For tapers, each end depth is the sum of its bottom and top tee depths, and the support
         // offset comes from the angle ThetaB in degrees and the stored span.
         if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.SINGLETAPER || cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.DOUBLETAPER)
         {
            Double lDepth = lBotDepth + lTopDepth;
            Double rDepth = rBotDepth + rTopDepth;
            Double lOffset;
            if (cbxFileData.BeamGeometry == LorvaraCbxBeamGeometry.SINGLETAPER)
            {
               // Single taper: the offset is tan(ThetaB) times the span, for example tan 5° times
               // 10 gives 0.875. The right depth is passed first to SetTaperedDepth.
               lOffset = Math.Tan(Math.PI * cbxFileData.ThetaB / 180) * cbxFileData.BeamSpan;
               ((LorvaraCellBeamTaperedGometryProfileController)profile).SetTaperedDepth(rDepth, lDepth);
            }
            else
            {
               // Double taper uses half the span, so the same angle and span give 0.4374. The left
               // depth is passed first, and the deep end is set to Right.
               lOffset = Math.Tan(Math.PI * cbxFileData.ThetaB / 180) * cbxFileData.BeamSpan / 2;
               LorvaraCellBeamDoubleTaperedGeometryProfileController doubletaperedprofile = (LorvaraCellBeamDoubleTaperedGeometryProfileController)profile;
               doubletaperedprofile.DoubleTaperedDeepEnd = LorvaraCellBeamDoubleTaperedDeepEnd.Right;
               ((LorvaraCellBeamTaperedGometryProfileController)doubletaperedprofile).SetTaperedDepth(lDepth, rDepth);
            }
            // The offset is based on the stored span, not on the converted beam.Span, so it is
            // scaled here: 0.875 becomes 875.
            profile.SupportOffset = lOffset * 1000;// Converting m to mm
         }

         // The profile derives its actual opening count from the layout set above. A mismatch with
         // the stored cells aborts with a plain Exception and no question.
         if (profile.ActualWebOpeningTotalNumber != cbxFileData.Cells.Count)
            throw new Exception("Could not import beam openings data.");

         //2. Collect each opening beam web properties
         SteelGrade Grading = GetGrade(cbxFileData.InfilStiff.grade);
         // Only the first cell's infill thickness is used for the whole profile. With no cells,
         // the profile keeps its own thickness.
         if (cbxFileData.Cells.Count > 0)
            profile.InfilStiffThk = (Double)cbxFileData.Cells[0].InfilStiff.t;
         profile.InfilStiffGrade = Grading;

         // The minimum is derived from the top and bottom web thicknesses, which are available
         // because the section dimensions were set above.
         Double minThk = LorvaraDefaultModelDataProvider.getInfil_Thk(m_Model.GetTopSecWebThk(), m_Model.GetBotSecWebThk());
         // A thickness below the minimum leads to a question; after a Yes it is raised to exactly
         // the minimum.
         if (profile.InfilStiffThk < minThk)
         {
            String err = string.Format("The imported file ({0}) contains infil thickness ({1}mm) which is less than minimum ({2}mm).", m_FileName, profile.InfilStiffThk, minThk);
            ApplicationException ex = new ApplicationException(err);
            if (WhatToDo != null)
            {
               if (WhatToDo(0, err + "Value will be reset to minimum.\n Do you want to import the file?", "Infil thickness less than minimum", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                  throw ex;
               profile.InfilStiffThk = minThk;
            }
            else
               throw ex;
         }

         // Ring and horizontal stiffener grades, and the ring thickness and width, come from
         // single records in the file and apply to every opening.
         Grading = GetGrade(cbxFileData.RingStiff.Grade);
         profile.RingStiffThk = (Double)cbxFileData.RingStiff.Thickness;
         profile.RingStiffGrade = Grading;
         profile.RingStiffWidth = (Double)cbxFileData.RingStiff.Width;

         Grading = GetGrade(cbxFileData.HorizStiff.Grade);
         profile.HorizStiffGrade = Grading;

         // Openings are read once before the loop. The index i is assumed to match between the
         // stored cells and the profile's openings, which the count check above enforces.
         var ops = profile.Openings;
         for (int i = 0; i < cbxFileData.Cells.Count; i++)
         {
            // Elongated cells get the elongated opening type. Horizontal plate stiffeners are then
            // passed as width-by-thickness strings, so a width of 100 and a thickness of 10 give
            // "100x10".
            if (cbxFileData.Cells[i].OpeningType == LorvaraCbxOpeningType.ELONGATED)
            {
               profile.SetWebOpeningType(i, LorvaraWebOpeningType.Elong);
               if (cbxFileData.Cells[i].stif_Type == LorvaraCbxStiffTypes.HORIZPLATE)
               {
                  Int32 noST = cbxFileData.Cells[i].HorizPlateStiff.NoST;
                  Double swt = cbxFileData.Cells[i].HorizPlateStiff.swt;
                  Double stt = cbxFileData.Cells[i].HorizPlateStiff.stt;
                  Int32 noSB = cbxFileData.Cells[i].HorizPlateStiff.NoSB;
                  Double swb = cbxFileData.Cells[i].HorizPlateStiff.swb;
                  Double stb = cbxFileData.Cells[i].HorizPlateStiff.stb;
                  // Top and bottom stiffener counts come first, then the top and bottom size
                  // strings.
                  profile.SetHorizStiff(i, noST, noSB, swt + "x" + stt, swb + "x" + stb);
               }
            }
            else if (ops[i] is LorvaraCellBeamCircularWebOpening)
            {
               // A ring stiffener takes precedence, and the infill type of that cell is then
               // ignored. A cell that is neither elongated in the file nor circular in the profile
               // gets no stiffener.
               if (cbxFileData.Cells[i].stif_Type == LorvaraCbxStiffTypes.RING)
               {
                  profile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.FullRing);
               }
               else if (cbxFileData.Cells[i].InfilStiff.infil_Type != LorvaraCbxInfillType.NONE)
               {
                  // Each infill type sets its own stiffener type. An infill type that matches none
                  // of these sets nothing.
                  if (cbxFileData.Cells[i].InfilStiff.infil_Type == LorvaraCbxInfillType.FULL)
                     profile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.Full);
                  if (cbxFileData.Cells[i].InfilStiff.infil_Type == LorvaraCbxInfillType.HALFBTM)
                     profile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.HalfB);
                  if (cbxFileData.Cells[i].InfilStiff.infil_Type == LorvaraCbxInfillType.HALFLEFT)
                     profile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.HalfL);
                  if (cbxFileData.Cells[i].InfilStiff.infil_Type == LorvaraCbxInfillType.HALFRIGHT)
                     profile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.HalfR);
                  if (cbxFileData.Cells[i].InfilStiff.infil_Type == LorvaraCbxInfillType.HALFTOP)
                     profile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.HalfT);
               }
            }
         }

         //Revise Default Max No. Opening
         if (cbxFileData.Automation_Requested && cbxFileData.Cells.Count == 1)
         {
            // When automation is requested for a single stored cell, the first opening moves to
            // one diameter from the left support, and the maximum number of openings is
            // recomputed.
            profile.FirstWebOpeningDistanceToLeftSupport = profile.Diameter;
            profile.SetMaxWebOpeningNo();
         }
      }

      /// <summary>
      /// Gives the beam a new automation options object of the kind that matches the file type.
      /// Only files carrying a GUID have the stored automation values copied into it.
      /// </summary>
      void SetAutomationData(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         LorvaraBeamElement beam = m_Model.CellBeam;
         // Cellbeam files get cellbeam options and other files get FENVAVIA options; in both cases
         // the new object replaces the beam's previous options.
         beam.AutomateOptions = cellbeam == true ? (LorvaraCellBeamProfileAutomateOptionsBase)new LorvaraCellBeamProfileAutomateOptions() : new LorvaraCellBeamFENVAVIAProfileAutomateOptions();

         // Without a GUID, the new options keep their defaults, and ReviseAutomationOptions later
         // resets them through a command.
         if (!m_Model.GeneratedBy3Party)
            return;

         // The requested flag is copied before the per-type values.
         beam.CellBeamAutomateOptions.AutomatedStatus = cbxFileData.Automation_Requested;

         if (cellbeam)
         {
            beam.CellBeamAutomateOptions.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.AutomateNone;
            // Diameter, depth and pitch each follow the same rule on their min and max pair. Min
            // only gives AutomateMin, max only gives AutomateMax, and equal non-zero values give
            // AutomateFixed. Both zero, or two different non-zero values, leave AutomateNone: 400
            // and 0 give Min 400, while 400 and 600 give None.
            if (cbxFileData.cbx_Automation_dmin != 0 && cbxFileData.cbx_Automation_dmax == 0)
            {
               beam.CellBeamAutomateOptions.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.AutomateMin;
               beam.CellBeamAutomateOptions.Diameter = cbxFileData.cbx_Automation_dmin;
            }
            if (cbxFileData.cbx_Automation_dmin == 0 && cbxFileData.cbx_Automation_dmax != 0)
            {
               beam.CellBeamAutomateOptions.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.AutomateMax;
               beam.CellBeamAutomateOptions.Diameter = cbxFileData.cbx_Automation_dmax;
            }
            // The equality test comes after the min-only and max-only tests but cannot overlap
            // them, because it requires a non-zero min equal to the max.
            if (cbxFileData.cbx_Automation_dmin == cbxFileData.cbx_Automation_dmax && cbxFileData.cbx_Automation_dmin != 0)
            {
               beam.CellBeamAutomateOptions.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.AutomateFixed;
               beam.CellBeamAutomateOptions.Diameter = cbxFileData.cbx_Automation_dmin;
            }

            beam.CellBeamAutomateOptions.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.AutomateNone;
            if (cbxFileData.cbx_Automation_hmin != 0 && cbxFileData.cbx_Automation_hmax == 0)
            {
               beam.CellBeamAutomateOptions.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.AutomateMin;
               beam.CellBeamAutomateOptions.Depth = cbxFileData.cbx_Automation_hmin;
            }
            if (cbxFileData.cbx_Automation_hmin == 0 && cbxFileData.cbx_Automation_hmax != 0)
            {
               beam.CellBeamAutomateOptions.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.AutomateMax;
               beam.CellBeamAutomateOptions.Depth = cbxFileData.cbx_Automation_hmax;
            }
            if (cbxFileData.cbx_Automation_hmin == cbxFileData.cbx_Automation_hmax && cbxFileData.cbx_Automation_hmin != 0)
            {
               beam.CellBeamAutomateOptions.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.AutomateFixed;
               beam.CellBeamAutomateOptions.Depth = cbxFileData.cbx_Automation_hmin;
            }

            beam.CellBeamAutomateOptions.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.AutomateNone;
            if (cbxFileData.cbx_Automation_sOmin != 0 && cbxFileData.cbx_Automation_sOmax == 0)
            {
               beam.CellBeamAutomateOptions.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.AutomateMin;
               beam.CellBeamAutomateOptions.CellPitch = cbxFileData.cbx_Automation_sOmin;
            }
            if (cbxFileData.cbx_Automation_sOmin == 0 && cbxFileData.cbx_Automation_sOmax != 0)
            {
               beam.CellBeamAutomateOptions.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.AutomateMax;
               beam.CellBeamAutomateOptions.CellPitch = cbxFileData.cbx_Automation_sOmax;
            }
            if (cbxFileData.cbx_Automation_sOmin == cbxFileData.cbx_Automation_sOmax && cbxFileData.cbx_Automation_sOmin != 0)
            {
               beam.CellBeamAutomateOptions.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.AutomateFixed;
               beam.CellBeamAutomateOptions.CellPitch = cbxFileData.cbx_Automation_sOmin;
            }
         }
         else
         {
            // FENVAVIA files copy the clearance, the studded flag and the target depth directly. A
            // depth style or interface construction outside the listed values throws
            // NotSupportedException.
            beam.FENVAVIAAutomateOptions.Clearance = cbxFileData.fenvavia_Automation_clearrance;
            beam.FENVAVIAAutomateOptions.Studded = cbxFileData.fenvavia_Automation_studded;
            beam.FENVAVIAAutomateOptions.Depth = cbxFileData.fenvavia_Automation_targetDepth;
            // FixedL maps to AutomateMax and FixedX maps to AutomateFixed.
            if (cbxFileData.fenvavia_Automation_targetDepthStyle == LorvaraFenvaviaDepthStyle.FixedL)
               beam.FENVAVIAAutomateOptions.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.AutomateMax;
            else if (cbxFileData.fenvavia_Automation_targetDepthStyle == LorvaraFenvaviaDepthStyle.FixedX)
               beam.FENVAVIAAutomateOptions.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.AutomateFixed;
            else
               throw new NotSupportedException();

            // Each of the three stored interface constructions maps to one model value.
            if (cbxFileData.fenvavia_Automation_interfaceConstr == LorvaraFenvaviaInterfaceConstruction.BigXlimit)
               beam.FENVAVIAAutomateOptions.InterfaceConstruction = LorvaraCellBeamFenvaviaInterfaceConstruction.BigL;
            else if (cbxFileData.fenvavia_Automation_interfaceConstr == LorvaraFenvaviaInterfaceConstruction.LightInfill)
               beam.FENVAVIAAutomateOptions.InterfaceConstruction = LorvaraCellBeamFenvaviaInterfaceConstruction.LightInfill;
            else if (cbxFileData.fenvavia_Automation_interfaceConstr == LorvaraFenvaviaInterfaceConstruction.SmallXLimit)
               beam.FENVAVIAAutomateOptions.InterfaceConstruction = LorvaraCellBeamFenvaviaInterfaceConstruction.SmallL;
            else
               throw new NotSupportedException();
         }
      }
      /// <summary>
      /// Resets the options of files without a GUID to defaults through a command, then lets the
      /// revise command adjust the options of every file.
      /// </summary>
      void ReviseAutomationOptions()
      {
         // Files with a GUID keep the values copied in SetAutomationData, and only the revise step
         // below applies to them.
         if (!m_Model.GeneratedBy3Party)
            LorvaraCellBeamCommandManager.Instance.CommandResetAutomateOptions.Execute(m_Model, m_Model.CellBeam.AutomateOptions);

         // Runs for every import after the stud checks, so it sees the final studs and profile.
         LorvaraCellBeamCommandManager.Instance.CommandReviseAutomateOptions.Execute(m_Model, null);
      }

      /// <summary>
      /// Maps a geometry type onto a new controller instance; a type outside the five handled types
      /// throws NotSupportedException.
      /// </summary>
      LorvaraCellBeamSingleSegmentGeometryProfileController CreateNew(LorvaraCellBeamProfileGeometryType type)
      {
         LorvaraCellBeamSingleSegmentGeometryProfileController profile;
         if (type == LorvaraCellBeamProfileGeometryType.SinglePrismatic)
            profile = new LorvaraCellBeamSinglePrismaticGeometryProfileController();
         else if (type == LorvaraCellBeamProfileGeometryType.DoublePrismatic)
            profile = new LorvaraCellBeamDoublePrismaticGeometryProfileController();
         else if (type == LorvaraCellBeamProfileGeometryType.SingleTaper)
            profile = new LorvaraCellBeamSingleTaperedGeometryProfileController();
         else if (type == LorvaraCellBeamProfileGeometryType.DoubleTaper)
            profile = new LorvaraCellBeamDoubleTaperedGeometryProfileController();
         else if (type == LorvaraCellBeamProfileGeometryType.Curved)
            profile = new LorvaraCellBeamCurvedGeometryProfileController();
         else
            throw new NotSupportedException();

         return profile;
      }

      /// <summary>
      /// UB and UC return combined flags covering both the standard and Advance ranges, and
      /// SetProfileData narrows them after the section lookup. ASTM maps to Asymmetric, and an
      /// unlisted rolled type throws NotSupportedException.
      /// </summary>
      static LorvaraCrossSectionType GetSecType(LorvaraCbxRolledBeamType cbxValue)
      {
         // The combined value for UB is the bitwise OR of UKB and AdvanceUKB.
         if (cbxValue == LorvaraCbxRolledBeamType.UB)
            return LorvaraCrossSectionType.UKB | LorvaraCrossSectionType.AdvanceUKB;
         else if (cbxValue == LorvaraCbxRolledBeamType.UC)
            return LorvaraCrossSectionType.UKC | LorvaraCrossSectionType.AdvanceUKC;
         else if (cbxValue == LorvaraCbxRolledBeamType.ASTM)
            return LorvaraCrossSectionType.Asymmetric;
         else if (cbxValue == LorvaraCbxRolledBeamType.HD)
            return LorvaraCrossSectionType.HD;
         else if (cbxValue == LorvaraCbxRolledBeamType.HE)
            return LorvaraCrossSectionType.HE;
         else if (cbxValue == LorvaraCbxRolledBeamType.HL)
            return LorvaraCrossSectionType.HL;
         else if (cbxValue == LorvaraCbxRolledBeamType.IPE)
            return LorvaraCrossSectionType.IPE;
         else
            throw new NotSupportedException();
      }


      /// <summary>
      /// Only changes indices for types whose flags all lie within the UC group. Stored 35 and 36
      /// move down to 32 and 33, while other indices, and all indices of other types, pass through
      /// unchanged.
      /// </summary>
      static Int32 GetTableIndexFromCBXIndex(Int32 cbx_index, LorvaraCrossSectionType secType)
      {
         // The masked value equals secType only when every flag of secType is in the UC group, so
         // a mixed UB and UC value would skip the remapping.
         if ((secType & LorvaraCrossSectionTypeGroup.UC) == secType)
         {
            if (cbx_index == 32 || cbx_index == 33 || cbx_index == 34)
               return -1; //specified UC  sizes (303x305x118, 305x305x137, 305x305x190 )and are not in UK advanced list anymore
            else if (cbx_index == 35)
               return 32;
            else if (cbx_index == 36)
               return 33;
         }
         // Reached for non-UC types and for UC indices other than 32 to 36.
         return cbx_index;
      }

      /// <summary>
      /// Parses a stored grade name. A name that SteelGrade.TryParse rejects throws
      /// NotSupportedException instead of falling back to any grade.
      /// </summary>
      static SteelGrade GetGrade(String cbxGrade)
      {
         SteelGrade result;
         if (!SteelGrade.TryParse(cbxGrade, out result))
            throw new NotSupportedException();

         return result;
      }

      /// <summary>
      /// Used by the standard deck lookups in SetSlabData to turn the stored numeric country into
      /// the model's country.
      /// </summary>
      static LorvaraCountry GetCountry(Int32 con)
      {
         // Stored country codes 0 to 4 are those the export writes: UK, United States, Brazil,
         // India and Czech. Any other code aborts.
         if (con == 0)
            return LorvaraCountry.UK;
         else if (con == 1)
            return LorvaraCountry.UnitedStates;
         else if (con == 2)
            return LorvaraCountry.Brazil;
         else if (con == 3)
            return LorvaraCountry.India;
         else if (con == 4)
            return LorvaraCountry.Czech;
         else
            throw new NotSupportedException();
      }

      /// <summary>
      /// Returns true at the first point load or distributed end value below zero. Loads of other
      /// types are ignored, and an empty list gives false.
      /// </summary>
      static Boolean HasNegativeAddLoad(List<LorvaraCbxLoad> loads)
      {
         for (Int32 i = 0; i < loads.Count; i++)
         {
            LorvaraCbxLoad load = loads[i];
            if (load.GetLoadType() == LorvaraCbxLoad.CbxLoadType.Point)
            {
               if (((LorvaraCbxPointLoad)load).Value < 0)
                  return true;
            }
            else if (load.GetLoadType() == LorvaraCbxLoad.CbxLoadType.Distributed)
            {
               if (((LorvaraCbxDistributedLoad)load).Value1 < 0 || ((LorvaraCbxDistributedLoad)load).Value2 < 0)
                  return true;
            }
         }
         return false;
      }

      /// <summary>
      /// Called before any field is set, so an unsupported extension throws while the instance
      /// still holds the state of any previous import.
      /// </summary>
      static Boolean IsCellbeamFile(string filename)
      {
         // A file name without an extension yields an empty string here and ends in the
         // NotSupportedException.
         string extension = Path.GetExtension(filename);
         // The extension is matched case-insensitively. ".cbx" means Cellbeam, ".fenvavia" means
         // ultra-slim floor beam, and anything else aborts before the file is read.
         if (extension.ToLower() == ".cbx")
            return true;
         else if (extension.ToLower() == ".fenvavia")
            return false;
         throw new NotSupportedException();
      }

      /// <summary>
      /// Returns true only when the stud zones line up with the transverse beams. With no
      /// transverse beams, any zones pass. Otherwise there must be exactly one more zone than
      /// beams. The running sum of the zones (in mm, converted to m) must also equal each beam
      /// position at the single precision the position is held in. Example: beams at 3 m and 6 m
      /// with zones 3000, 3000, 2000 give sums 3000 and 6000, which match.
      /// </summary>
      static Boolean StudLengthsTieWithTransversebeams(double[] zonelengths, List<LorvaraCbxTransverseBeam> transversebeams)
      {
         if (transversebeams.Count == 0)
            return true;

         if (zonelengths.Length != transversebeams.Count + 1)
            return false;

         Double sum = 0;
         for (int i = 0; i < transversebeams.Count; i++)
         {
            sum += zonelengths[i];
            // The caller passes the file's raw zone lengths, not the values rounded to 0.1 that
            // were stored on the model.
            if ((float)LorvaraUnitConverter.MMToM(sum, -1) != transversebeams[i].X)
               return false;
         }

         return true;
      }


      /// <summary>
      /// Checks the imported stud arrangement for consistency with the model:
      /// a default ultimate tensile strength, a permitted stud diameter, stud zones
      /// that tie with the transverse beams and, for decking slabs, a stud spacing
      /// equal to the deck trough spacing. Mismatched data is corrected.
      /// </summary>
      void CheckStudDataConsistency(LorvaraCellBeamCbxFileData cbxFileData, Boolean cellbeam)
      {
         // Uses the same guard as SetStudArrangmentData, so beam.StudArrangement read below is the
         // arrangement created during this import.
         if (cbxFileData.ConstructionType == LorvaraCbxConstructionType.ROOFBEAM ||
            cbxFileData.FloorType == LorvaraCbxFloorType.NOSLAB)
            return;

         if (!cellbeam && cbxFileData.DesignType == LorvaraCbxDesignType.NONCOMPOSITE)
            return;

         LorvaraBeamElement beam = m_Model.CellBeam;
         // A stored ultimate tensile strength of zero is replaced by 500.
         if (beam.StudArrangement.UltimateTensileStrength == 0)
            beam.StudArrangement.UltimateTensileStrength = 500;
         // Cellbeam files on a decking slab move any diameter other than 19 to 19, and
         // non-cellbeam files move only 13 to 19. Either case shows a notice without asking.
         if ((cellbeam && beam.StudArrangement.Diameter != 19 && m_Model.SlabDetails.SlabType == LorvaraSlabType.ConcreteDecking) ||
            (!cellbeam && beam.StudArrangement.Diameter == 13))
         {
            beam.StudArrangement.Diameter = 19;
            MessageBox.Show("The (imported) stud diameter is not permitted by BS5950 Amendment A1:2010.  The diameter will automatically switch to a 19mm stud.", m_FileName);
         }

         // The file's raw zone lengths and transverse beams are compared. After a Yes, only the
         // stud zones are reset through the command.
         if (!StudLengthsTieWithTransversebeams(cbxFileData.StudArrangement_zlen, cbxFileData.Transversebeams))
         {
            ApplicationException ex = new ApplicationException("Stud grouping in the imported file does not match transverse beam spacing.");
            if (WhatToDo != null)
            {
               if (WhatToDo(0, "Stud grouping in the imported file (" + m_FileName + ") does not match transverse beam spacing. Stud grouping will be adjusted. Do you wish to continue to import this file?", "Stud grouping",
                  MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                  throw ex;
            }
            else
               throw ex;

            // Reached only after a Yes, because every other path above throws.
            LorvaraCellBeamCommandManager.Instance.CommandResetStudZoneOnly.Execute(m_Model, null);
         }

         // The spacing check applies only to decking slabs, when side 1 is perpendicular with a
         // non-zero spacing or side 2 is perpendicular. It uses the stored flags, not the model
         // flags that SetPlanData may have reset.
         if (cbxFileData.FloorType == LorvaraCbxFloorType.STEEL)
         {
            if ((cbxFileData.DPside1 && cbxFileData.FloorSide1 != 0) || cbxFileData.DPside2)
            {
               Boolean dirty = false;
               // The cast holds because the STEEL branch of SetSlabData always creates a decking
               // slab.
               Double deckTroughSpx = ((LorvaraConcreteDeckingSlab)m_Model.SlabDetails).Deck.TroughSpacing;
               // The loop stops at the first spacing that differs from the trough spacing, so one
               // notice is shown at most. Spacings of 300 and 150 against a trough spacing of 300
               // trigger it, while 300 and 300 do not.
               for (int i = 0; i < beam.StudArrangement.Spacings.Length; i++)
               {
                  if (beam.StudArrangement.Spacings[i] != deckTroughSpx)
                  {
                     MessageBox.Show("The (imported) stud spacing is not equal to deck trough spacing.  The stud spacing will automatically switch to deck trough spacing.", m_FileName);
                     dirty = true;
                     break;
                  }
               }
               // The stud spacing is reset only when a mismatch was found, through a command on
               // the whole model.
               if (dirty)
                  LorvaraCellBeamCommandManager.Instance.CommandResetStudSpacing.Execute(m_Model, null);
            }
         }
      }

      /// <summary>
      /// Fills the given model from the named file and returns that same model instance. On any
      /// exception the model may already hold part of the imported data.
      /// </summary>
      public LorvaraSingleBeamModel SetBeamModelData(String filename, LorvaraSingleBeamModel model, LorvaraWhatToDoEventHandler whatToDo)
      {
         // The extension is checked before the fields are set or the file is read.
         Boolean cellbeamFile = IsCellbeamFile(filename);

         // The callback and the model are stored before reading, because every later step uses
         // them through the fields.
         WhatToDo = whatToDo;
         m_Model = model;

         LorvaraCellBeamCbxFileData cbxFileData;
         // The parsed data exists only for this call and is passed to BuildBeamModel as an
         // argument.
         ReadcbxFile(filename, cellbeamFile, out cbxFileData);

         // A welded tee stiffener is not carried over. After a Yes the import continues, and no
         // later step reads this element.
         if (cbxFileData.WeldedTeeStiff.Exist)
         {
            ApplicationException ex = new ApplicationException("The imported file contains an element (welded tee stiffener)");
            if (whatToDo != null)
            {
               if (WhatToDo(0, "The imported file (" + filename + ") contains an element (welded tee stiffener) which is not supported in the current version of Cellbeam. The element will be deleted.\n Do you want to import the file?",
                  "welded tee stiffener found", MessageBoxButtons.YesNo, MessageBoxIcon.Question) != DialogResult.Yes)
                  throw ex;
            }
            else
               throw ex;

         }

         // Set here so that the messages raised inside BuildBeamModel name the file.
         m_FileName = filename;

         // Any exception from a build step propagates to the caller from here.
         BuildBeamModel(cbxFileData, cellbeamFile);

         // The model is named after the file without its folder or extension, so B12.cbx gives
         // B12.
         m_Model.Name = Path.GetFileNameWithoutExtension(filename);

         return m_Model;
      }

      /// <summary>
      /// A ready-made callback that shows a message box for id 0 and returns the user's answer.
      /// Every call in this class passes 0, and any other id throws NotSupportedException.
      /// </summary>
      public static DialogResult WhatToDoHandler(Int32 id, String message, String title, MessageBoxButtons buttons, MessageBoxIcon icon)
      {
         if (id == 0)
            return MessageBox.Show(message, title, buttons, icon);
         throw new NotSupportedException();
      }
   }
}
