/*
 * Copies a deserialized LorvaraCellBeamXmlModel into a newly built LorvaraSingleBeamModel, field
 * by field. ReadBeamModelData creates the target and stores it in m_Model, then calls ReadData,
 * which copies header, slab, transverse beam, load, combination and cell-beam data. The private
 * readers return nothing and write straight into m_Model, so they only work after that field is
 * set. ReadCellElement passes work on to the automation, restraint, profile, direct load and stud
 * readers for the model's CellBeam. An unknown profile geometry or opening type, a steel grade
 * that cannot be parsed, or a section with exactly one table index of -1 raises
 * NotSupportedException and stops the import part way.
 */
using System;
using System.Linq;
using Lorvara.CellbeamXMLSerialization;

using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara;
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.ProductDataResources;
namespace Lorvara.CellbeamXMLSerialization
{
    /// <summary>
    /// Imports a LorvaraCellBeamXmlModel into a LorvaraSingleBeamModel.
    /// </summary>
    public class LorvaraCellBeamXmlModelImportHandler
    {
        /// <summary>
        /// The model to read data into.
        /// </summary>
        LorvaraSingleBeamModel m_Model;
        /// <summary>
        /// Makes a fresh model on every call, so nothing from an earlier import on the same handler
        /// carries over. The name is set before ReadData runs. The returned object is the one left
        /// in m_Model, which the shared Instance keeps until the next call replaces it.
        /// </summary>
        public LorvaraSingleBeamModel ReadBeamModelData(LorvaraCellBeamXmlModel xmlModel)
        {
            m_Model = new LorvaraSingleBeamModel();
            m_Model.Name = xmlModel.Name;
            ReadData(xmlModel);
            return m_Model;           

        }

        /// <summary>
        /// Read the data from an XML model.
        /// </summary>
        /// <param name="xmlModel"></param>
        public void ReadData(LorvaraCellBeamXmlModel xmlModel)
        {
            // ReadData writes into m_Model without creating it, so it needs a prior
            // ReadBeamModelData or an assigned m_Model. Initiating stays true for the whole copy
            // and goes back to false only at the end of this method; if a reader throws, the
            // partly filled model keeps Initiating set to true.
            m_Model.Initiating = true;
            
            //SingleBeamData
            m_Model.SerializableGUID = xmlModel.ModelGUID;
            m_Model.CompanyName = xmlModel.CompanyName;
            m_Model.ClientName = xmlModel.ClientName;
            m_Model.JobNo = xmlModel.JobNo;
            m_Model.Engineer = xmlModel.Engineer;
            m_Model.DesignCode = xmlModel.DesignCode;
            m_Model.ECAnnexType = xmlModel.ECAnnexType;
            m_Model.GeneratedBy3Party = xmlModel.GeneratedBy3Party;
            m_Model.DataSource = xmlModel.DataSource;
            m_Model.ModelBeamType = xmlModel.ModelBeamType;
            m_Model.TreeIndex = xmlModel.TreeIndex;
            m_Model.ModelGroup = xmlModel.ModelGroup;

            //overall slab and beam data
            ReadSlabData(xmlModel);
            // ReadSlabData reads the construction type from xmlModel itself, not from m_Model, so
            // copying ConstructionType after it does not change which slab branch is taken.
            m_Model.ConstructionType = xmlModel.ConstructionType;
            m_Model.FloorSide1Spacing = xmlModel.FloorSide1Spacing;
            m_Model.FloorSide2Spacing = xmlModel.FloorSide2Spacing;
            m_Model.Side1Perpendicular = xmlModel.Side1Perpendicular;
            m_Model.Side2Perpendicular = xmlModel.Side2Perpendicular;
            // Transverse beams are appended to the collection the new model already holds, in XML
            // order.
            ReadTransverseBeams(xmlModel);

            //LoadAndCombination
            m_Model.ImposedOccupancyLoad = xmlModel.ImposedOccupancyLoad;
            m_Model.ImposedPartitionsLoad = xmlModel.ImposedPartitionsLoad;
            m_Model.ImposedLoadReduction = xmlModel.ImposedLoadReduction;
            m_Model.ConstructionLoad = xmlModel.ConstructionLoad;
            m_Model.WindUpLoad = xmlModel.WindUpLoad;
            m_Model.WindDownLoad = xmlModel.WindDownLoad;
            m_Model.SnowLoad = xmlModel.SnowLoad;
            m_Model.CeilingServiecesFinishesLoad = xmlModel.CeilingServiecesFinishesLoad;
            m_Model.NonStrcturalScreedLoad = xmlModel.NonStrcturalScreedLoad;
            m_Model.MinDeadLoad = xmlModel.MinDeadLoad;
            m_Model.PondingEffectLoad = xmlModel.PondingEffectLoad;
            m_Model.Altitude = xmlModel.Altitude;
            m_Model.Cat = xmlModel.Cat;
            m_Model.ImposedAsPermanentRatio = xmlModel.ImposedAsPermanentRatio;
            m_Model.NaturalFreqLimit = xmlModel.NaturalFreqLimit;
            m_Model.ImposedDeflectionLimit = xmlModel.ImposedDeflectionLimit;
            

            //CombinationOfActionForFireDesign
            m_Model.FireDesign = xmlModel.FireDesign;
            m_Model.FireMethod = LorvaraCellBeamFireMethod.Dimensional;//because it was not in use and therefore not saved in V7 -> hardcoded

            //Combinations
            ReadLoadCombinations(xmlModel);
            
            // ReadCellElement must run after the header block above, because ReadAutomationData
            // inside it tests m_Model.ModelBeamType, which must already hold the imported value.
            ReadCellElement(xmlModel);
            m_Model.BuildingType = xmlModel.BuildingType;
            m_Model.Template = xmlModel.Template;
            m_Model.Initiating = false;

        }

        /// <summary>
        /// Picks the slab class from ConstructionType first and SlabType second. Non-composite
        /// construction always gets a LorvaraNoSlab, and no other slab data is read. Otherwise each
        /// SlabType branch sets SlabDetails, and the shared concrete values and any openings are
        /// added on top. For example, HollowCorePrecast creates a LorvaraHollowCorePUConcreteSlab,
        /// fills the unit fields, then the hollow-core cell fields, then the concrete fields
        /// through the cast further down.
        /// </summary>
        private void ReadSlabData(LorvaraCellBeamXmlModel xmlModel)
        {
            //if composite (and slab) -> read slab data
            if (xmlModel.ConstructionType == LorvaraCellBeamConstructionType.NonComposite)
            {
                // In this branch SlabType, xmlModel.Slab and xmlModel.SlabOpenings are never
                // touched, so they may be absent in a non-composite XML model.
                m_Model.SlabDetails = new LorvaraNoSlab();
            }
            else
            {
                //readingConcreteDecking
                if (xmlModel.SlabType == LorvaraSlabType.ConcreteDecking)
                {
                    // DeckVoidsFilled comes from the top-level XML model, while every other
                    // decking value is read from xmlModel.Slab.
                    LorvaraConcreteDeckingSlab slab;
                    slab = new LorvaraConcreteDeckingSlab();
                    slab.DeckVoidsFilled = xmlModel.DeckVoidsFilled;
                    slab.DeckPublicId = xmlModel.Slab.DeckPublicId;
                    slab.DeckCountryId = xmlModel.Slab.DeckCountryId;
                    slab.Country = xmlModel.Slab.DeckCountry;

                    // StandardDeck must be set before the name mapping below, because it is passed
                    // to MapDeckNameFromV8 together with the stored deck name.
                    slab.ProppedDeck = xmlModel.Slab.ProppedDeck;
                    slab.StandardDeck = xmlModel.Slab.StandardDeck;
                    //deck name renamed in resources file between old and new version, so use old value to work out new value
                    slab.Deck.Name = LorvaraCellBeamStandardDeckResourceManager.MapDeckNameFromV8(xmlModel.Slab.DeckName, slab.StandardDeck);
                    // slab.Deck is not created here; the deck object is obtained from the new
                    // slab, and its sheet, strength, continuity, reinforcement, crest, trough,
                    // depth and weight values are copied unchanged.
                    slab.Deck.SheetThickness = xmlModel.Slab.DeckSheetThickness;
                    slab.Deck.YieldingStrength = xmlModel.Slab.DeckYieldingStrength;
                    slab.Deck.Continuous = xmlModel.Slab.DeckContinuous;
                    slab.Deck.IncludeAsReinf = xmlModel.Slab.DeckIncludeAsReinf;
                    slab.Deck.CrestWidth = xmlModel.Slab.DeckCrestWidth;
                    slab.Deck.CrestWidth = xmlModel.Slab.DeckCrestWidth;
                    slab.Deck.TroughWidth = xmlModel.Slab.DeckTroughWidth;
                    slab.Deck.TroughSpacing = xmlModel.Slab.DeckTroughSpacing;
                    slab.Deck.OverallDepthExcludingCrestStiffener = xmlModel.Slab.DeckOverallDepthExcludingCrestStiffener;
                    slab.Deck.OverallDepthIncludingCrestStiffener = xmlModel.Slab.DeckOverallDepthIncludingCrestStiffener;
                    slab.Deck.Weight = xmlModel.Slab.DeckWeight;
                    m_Model.SlabDetails = slab;
                }
                //reading Hollow core and solid slab--
                if ((xmlModel.SlabType == LorvaraSlabType.HollowCorePrecast) || (xmlModel.SlabType == LorvaraSlabType.SolidPrecast))
                {
                    // The variable is declared as the shared precast type, so the unit name, id,
                    // manufacturer, standard, weight and depth below are written once for both
                    // solid and hollow-core units.
                    LorvaraPUConcreteSlab slab;
                    if (xmlModel.SlabType == LorvaraSlabType.SolidPrecast)
                    {
                        slab = new LorvaraSolidPUConcreteSlab();
                    }
                    else
                    {
                        slab = new LorvaraHollowCorePUConcreteSlab();
                    }
                    slab.UnitName = xmlModel.Slab.PCName;
                    slab.PublicId = xmlModel.Slab.PCPublicId;
                    slab.Manufacturer = xmlModel.Slab.PCManufacturer;
                    slab.Standard = xmlModel.Slab.PCStandard;
                    slab.UnitWeight = xmlModel.Slab.PCUnitWeight;
                    slab.UnitDepth = xmlModel.Slab.PCUnitDepth;

                    // Only hollow-core units get breadth, cell geometry and end shear resistance.
                    // The as casts cannot give null here, because for this slab type the branch
                    // above created a LorvaraHollowCorePUConcreteSlab.
                    if (xmlModel.SlabType == LorvaraSlabType.HollowCorePrecast)
                    {
                        //set circle values
                        (slab as LorvaraHollowCorePUConcreteSlab).UnitBreadth = xmlModel.Slab.PCUnitBreadth;
                        (slab as LorvaraHollowCorePUConcreteSlab).CellBreadth = xmlModel.Slab.PCCellBreadth;
                        (slab as LorvaraHollowCorePUConcreteSlab).CellDepth = xmlModel.Slab.PCCellDepth;
                        (slab as LorvaraHollowCorePUConcreteSlab).CellPitch = xmlModel.Slab.PCCellPitch;
                        (slab as LorvaraHollowCorePUConcreteSlab).EndShearRes = xmlModel.Slab.PCEndShearRes;
                    }
                    m_Model.SlabDetails = slab;
                }
                //read In-situ concrete slab
                if ((xmlModel.SlabType == LorvaraSlabType.InSitu))
                {
                    // An in-situ slab has no type-specific fields, so a plain
                    // LorvaraConcreteSlabBase gets only the common concrete values set further
                    // down.
                    LorvaraConcreteSlabBase slab = new LorvaraConcreteSlabBase();
                    m_Model.SlabDetails = slab;
                }
                // With composite construction, NoSlab still produces a LorvaraNoSlab object, so
                // SlabDetails is not left unset and openings can still be attached to it.
                if ((xmlModel.SlabType == LorvaraSlabType.NoSlab))
                {
                    LorvaraNoSlab slab = new LorvaraNoSlab();
                    m_Model.SlabDetails = slab;
                }
                // For the three concrete slab kinds handled above, the cast lets grade, strengths,
                // depth, densities, alpha values, mesh data, concrete type and plug type be
                // written once. NoSlab is left out because a LorvaraNoSlab takes none of these.
                if (xmlModel.SlabType != LorvaraSlabType.NoSlab)
                {
                    //reading completedata for all 'concrete containing' slabs
                    LorvaraConcreteSlabBase conSlab = (LorvaraConcreteSlabBase)m_Model.SlabDetails;
                    conSlab.ConcreteGrade = xmlModel.Slab.ConcreteGrade;
                    conSlab.CubeStrength = xmlModel.Slab.CubeStrength;
                    conSlab.CylinderStrength = xmlModel.Slab.CylinderStrength;
                    conSlab.Depth = xmlModel.Slab.Depth;
                    conSlab.ConcreteWetDensity = xmlModel.Slab.ConcreteWetDensity;
                    conSlab.ConcreteDryDensity = xmlModel.Slab.ConcreteDryDensity;
                    conSlab.AlphaS = xmlModel.Slab.AlphaS;
                    conSlab.AlphaL = xmlModel.Slab.AlphaL;
                    conSlab.Meshpy = xmlModel.Slab.Meshpy;
                    conSlab.MeshArea = xmlModel.Slab.MeshArea;
                    conSlab.ConcreteType = xmlModel.Slab.ConcreteType;
                    conSlab.EnPlugType = xmlModel.Slab.EnPlugType;
                }

                // SlabOpenings.Count is read with no null check, so a composite XML model must
                // supply an openings list, possibly empty. Zero openings skips the block below
                // entirely.
                int openningCount = xmlModel.SlabOpenings.Count;
                // Slab openings are only read for composite construction, because the
                // non-composite branch returns earlier with a LorvaraNoSlab and skips them. When
                // the slab type is NoSlab, the openings are still attached to that LorvaraNoSlab
                // instance.
                if ((openningCount > 0) && (m_Model.SlabDetails != null))
                {
                    // The collection is created only if the slab has none, so new openings are
                    // appended to any collection the slab object already holds.
                    if (m_Model.SlabDetails.SlabOpenings == null)
                        m_Model.SlabDetails.SlabOpenings = new Lorvara.Core.Base.LorvaraObjCollectionBase<LorvaraSlabOpening>();
                    // Each XML opening becomes a new LorvaraSlabOpening with position, width,
                    // length and side copied. For example, two XML openings add two entries in the
                    // same order.
                    for (int i = 0; i < openningCount; i++)
                    {
                        //SlabopeningData
                        LorvaraSlabOpening opening = new LorvaraSlabOpening();
                        opening.X = xmlModel.SlabOpenings[i].X;
                        opening.Y = xmlModel.SlabOpenings[i].Y;
                        opening.Width = xmlModel.SlabOpenings[i].Width;
                        opening.Length = xmlModel.SlabOpenings[i].Length;                       
                        opening.Side = xmlModel.SlabOpenings[i].Side;

                        m_Model.SlabDetails.SlabOpenings.Add(opening);
                    }
                }
            }

        }

        //transverse beams
        private void ReadTransverseBeams(LorvaraCellBeamXmlModel xmlModel)
        {
            // One LorvaraTransverseBeam is made for each XML entry. It is added to the model first
            // and filled afterwards. An empty XML list leaves TransverseBeams as it was.
            for (int i = 0; i < xmlModel.TransverseBeams.Count; i++)
            {
                LorvaraTransverseBeam tbData = new LorvaraTransverseBeam();
                m_Model.TransverseBeams.Add(tbData);
                tbData.Location = xmlModel.TransverseBeams[i].Location;
                tbData.Mass = xmlModel.TransverseBeams[i].Mass;
                tbData.Side = xmlModel.TransverseBeams[i].Side;
            }


        }

        //LoadCombinations
        private void ReadLoadCombinations(LorvaraCellBeamXmlModel xmlModel)
        {

            // Each XML combination becomes a new LorvaraLoadCaseBase appended to m_Model.LoadCases
            // in XML order. Number, name, situation, limit state, partial factors and the
            // min-dead-load flag are written through GetComb(), while IncludeInReporting is set on
            // the load case itself.
            for (int i = 0; i < xmlModel.LoadCombinations.Count; i++)
            {
                var loadComb = xmlModel.LoadCombinations[i];
                LorvaraLoadCaseBase newComb = new LorvaraLoadCaseBase();
                newComb.GetComb().No = loadComb.No;
                newComb.GetComb().Name = loadComb.Name;

                newComb.GetComb().DesignSituation = loadComb.DesignSituation;
                newComb.GetComb().LimitState = loadComb.LimitState;
                newComb.GetComb().SafetyPartialDeadFactor = loadComb.SafetyPartialDeadFactor;
                newComb.GetComb().SafetyPartialLiveFactor = loadComb.SafetyPartialLiveFactor;
                newComb.GetComb().SafetyPartialNormalSnowFactor = loadComb.SafetyPartialNormalSnowFactor;
                newComb.GetComb().SafetyPartialExceptionalSnowFactor = loadComb.SafetyPartialExceptionalSnowFactor;
                // The XML property is named SafetyPartialSuperDead without the Factor suffix, but
                // it fills the model's SafetyPartialSuperDeadFactor.
                newComb.GetComb().SafetyPartialSuperDeadFactor = loadComb.SafetyPartialSuperDead;
                newComb.GetComb().SafetyPartialWindUpFactor = loadComb.SafetyPartialWindUpFactor;
                newComb.GetComb().SafetyPartialWindDownFactor = loadComb.SafetyPartialWindDownFactor;
                newComb.GetComb().UseMinDeadLoad = loadComb.UseMinDeadLoad;
                newComb.IncludeInReporting = loadComb.IncludeInReporting;
                m_Model.LoadCases.Add(newComb);
            }
        }

        private void ReadCellElement(LorvaraCellBeamXmlModel xmlModel)
        {
            // elem_data and each sub-reader fetch m_Model.CellBeam separately, so all of them
            // write into the same element object that the new model owns.
            var elem_data = m_Model.CellBeam;
            ReadAutomationData(xmlModel);
            elem_data.CompositeDesign = xmlModel.CompositeDesign;
            elem_data.EdgeElement = xmlModel.EdgeElement;
            elem_data.Span = xmlModel.Span;
            elem_data.Cantilever = xmlModel.Cantilever;
            elem_data.Propped = xmlModel.Propped;
            // Restraints, profile, direct loads and studs are read in this order after the span,
            // cantilever and propping flags have been copied onto the element.
            ReadRestraintData(xmlModel);
            ReadProfileData(xmlModel);
            ReadDirectLoad(xmlModel);
            ReadStudArrangmentData(xmlModel);
            // The 24 support values are passed as eight load groups: dead, live, superdead,
            // construction, normal snow, exceptional snow, wind up and wind down. Each group gives
            // horizontal force, then left end moment, then right end moment.
            elem_data.SetSupportForcesAndMoments(xmlModel.HorizForce_dead, xmlModel.LeftEndMoment_dead, xmlModel.RightEndMoment_dead, xmlModel.HorizForce_live, xmlModel.LeftEndMoment_live, xmlModel.RightEndMoment_live,
                xmlModel.HorizForce_superdead, xmlModel.LeftEndMoment_superdead, xmlModel.RightEndMoment_superdead, xmlModel.HorizForce_construction, xmlModel.LeftEndMoment_construction, xmlModel.RightEndMoment_construction,
                xmlModel.HorizForce_NormalSnow, xmlModel.LeftEndMoment_NormalSnow, xmlModel.RightEndMoment_NormalSnow, xmlModel.HorizForce_ExSnow, xmlModel.LeftEndMoment_ExSnow, xmlModel.RightEndMoment_ExSnow,
                  xmlModel.HorizForce_windup, xmlModel.LeftEndMoment_windup, xmlModel.RightEndMoment_windup, xmlModel.HorizForce_winddown, xmlModel.LeftEndMoment_winddown, xmlModel.RightEndMoment_winddown);
        }

        /// <summary>
        /// Studs are read only for composite construction that has a slab; the empty block leaves
        /// StudArrangement as the new model had it. In that case xmlModel.Studs is not read, so it
        /// may be absent then.
        /// </summary>
        private void ReadStudArrangmentData(LorvaraCellBeamXmlModel xmlModel) 
        {
            //if composite and there is a slab
            if ((xmlModel.ConstructionType == LorvaraCellBeamConstructionType.NonComposite)
                || (xmlModel.SlabType == LorvaraSlabType.NoSlab))
            { }
            else
            {
                var elem_data = m_Model.CellBeam;
                // A new LorvaraStudArrangement replaces any arrangement already on the element
                // before its zone lengths, strength, type, spacings, count per trough or group,
                // height, diameter and cost are set.
                elem_data.StudArrangement = new LorvaraStudArrangement();
                elem_data.StudArrangement.ZoneLengths = xmlModel.Studs.ZoneLengths;
                elem_data.StudArrangement.UltimateTensileStrength = xmlModel.Studs.UltimateTensileStrength;
                elem_data.StudArrangement.Type = xmlModel.Studs.Type;
                elem_data.StudArrangement.Spacings = xmlModel.Studs.Spacings;
                elem_data.StudArrangement.NumberInTroughOrGroup = xmlModel.Studs.NumberInTroughOrGroup;
                elem_data.StudArrangement.Height = xmlModel.Studs.Height;
                elem_data.StudArrangement.Diameter = xmlModel.Studs.Diameter;
                elem_data.StudArrangement.Cost = xmlModel.Studs.Cost;
            }


        }

        /// <summary>
        /// Puts a new LorvaraBeamRestraints on the element before copying, so no earlier restraint
        /// values remain. The default spacings are set through the local variable and the types and
        /// positions through elem_data.Restraints, which refers to the same object.
        /// xmlModel.Restraints is read with no null check.
        /// </summary>
        private void ReadRestraintData(LorvaraCellBeamXmlModel xmlModel)
        {
            var elem_data = m_Model.CellBeam;
            var restraints = new LorvaraBeamRestraints();
            elem_data.Restraints = restraints;

            restraints.DefaultTopSpacing = xmlModel.Restraints.DefaultTopSpacing;
            restraints.DefaultBottomSpacing = xmlModel.Restraints.DefaultBottomSpacing;
            restraints.DefaultAxialSpacing = xmlModel.Restraints.DefaultAxialSpacing;
            elem_data.Restraints.TopType = xmlModel.Restraints.TopType;
            elem_data.Restraints.BottomType = xmlModel.Restraints.BottomType;
            elem_data.Restraints.AxialType = xmlModel.Restraints.AxialType;
            elem_data.Restraints.Top = xmlModel.Restraints.Top;
            elem_data.Restraints.Bottom = xmlModel.Restraints.Bottom;
            elem_data.Restraints.Axial = xmlModel.Restraints.Axial;
        }

        //UDLList
        private void ReadDirectLoad(LorvaraCellBeamXmlModel xmlModel) 
        {
            // Turns each XML direct load into a model load by the type it reports. Point loads
            // copy one value and location; distributed loads copy start and end values and
            // locations. For example, Value1 2, Value2 4, Location1 0 and Location2 3 give a
            // distributed load with those four numbers. Loads of any other type are skipped.
            var elem_data = m_Model.CellBeam;
            for (int i = 0 ; i < xmlModel.DirectLoads.Count; i++)
            {
                var directLoad = xmlModel.DirectLoads[i];
                if (directLoad.GetLoadType() == LorvaraXmlLoad.XmlLoadType.Point)
                {
                    LorvaraPointLoad apl = new LorvaraPointLoad();
                    // The casts depend on GetLoadType reporting Point only for LorvaraXmlPointLoad
                    // instances; a mismatch would throw InvalidCastException here.
                    apl.Value = ((LorvaraXmlPointLoad)directLoad).Value;
                    apl.Location = ((LorvaraXmlPointLoad)directLoad).Location;
                    // Both load kinds are tagged as DirectLoad, and their source is looked up from
                    // the XML SourceId, then added through AddAdditionalLoad.
                    apl.LoadSource = Lorvara.Core.Enums.LorvaraLoadSource.GetSourceById(directLoad.SourceId);
                    apl.LoadType = Lorvara.Core.Enums.LorvaraLoadType.DirectLoad;
                    elem_data.AddAdditionalLoad(apl);

                }
                else if (directLoad.GetLoadType() == LorvaraXmlLoad.XmlLoadType.Distributed)
                {
                    LorvaraDistributedLoad adl = new LorvaraDistributedLoad();
                    adl.Value1 = ((LorvaraXmlDistributedLoad)directLoad).Value1;
                    adl.Value2 = ((LorvaraXmlDistributedLoad)directLoad).Value2;
                    adl.Location1 = ((LorvaraXmlDistributedLoad)directLoad).Location1;
                    adl.Location2 = ((LorvaraXmlDistributedLoad)directLoad).Location2;
                    adl.LoadSource = Lorvara.Core.Enums.LorvaraLoadSource.GetSourceById(directLoad.SourceId);
                    adl.LoadType = Lorvara.Core.Enums.LorvaraLoadType.DirectLoad;
                    elem_data.AddAdditionalLoad(adl);

                }
            }
        }
        /// <summary>
        /// AutomatedStatus is always copied. The depth, diameter and pitch options and their values
        /// are copied only when the model beam type, already set by ReadData, is Composite; for any
        /// other type those options keep the values the new model's CellBeamAutomateOptions started
        /// with.
        /// </summary>
        private void ReadAutomationData(LorvaraCellBeamXmlModel xmlModel)
        {
            var elem_data = m_Model.CellBeam;
            elem_data.CellBeamAutomateOptions.AutomatedStatus = xmlModel.AutoOption.AutomatedStatus;
            if (m_Model.ModelBeamType == Lorvara.Core.Enums.LorvaraCellBeamSingleBeamModelType.Composite)
            {
                elem_data.CellBeamAutomateOptions.AutomatedDepthOption = xmlModel.AutoOption.AutomatedDepthOption;
                elem_data.CellBeamAutomateOptions.AutomatedDiameterOption = xmlModel.AutoOption.AutomatedDiameterOption;
                elem_data.CellBeamAutomateOptions.AutomatedPitchOption = xmlModel.AutoOption.AutomatedPitchOption;
                elem_data.CellBeamAutomateOptions.Depth = xmlModel.AutoOption.Depth;
                elem_data.CellBeamAutomateOptions.Diameter = xmlModel.AutoOption.Diameter;
                elem_data.CellBeamAutomateOptions.CellPitch = xmlModel.AutoOption.CellPitch;
            }

        }

        /// <summary>
        /// Makes a geometry profile controller for the XML geometry type, attaches it to the
        /// element, and fills it. CallUpdate is held false while span, grades, tee depths,
        /// sections, cell and stiffener data and openings are set, and switched back to true once
        /// the openings are in place.
        /// </summary>
        private void ReadProfileData(LorvaraCellBeamXmlModel xmlModel)
        {
            var elem_data = m_Model.CellBeam;
            LorvaraCellBeamSingleSegmentGeometryProfileController newprofile;

            // Only the five known geometry types are accepted, and each passes the same type on to
            // GetNewProfile; any other value throws before the element's profile is replaced.
            if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.SinglePrismatic)
            {
                newprofile = GetNewProfile(LorvaraCellBeamProfileGeometryType.SinglePrismatic);
            }
            else
                if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Curved)
            {
                newprofile = GetNewProfile(LorvaraCellBeamProfileGeometryType.Curved);
            }
            else
                if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DoublePrismatic)
            {
                newprofile = GetNewProfile(LorvaraCellBeamProfileGeometryType.DoublePrismatic);

            }
            else
                    if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DoubleTapered)
            {
                newprofile = GetNewProfile(LorvaraCellBeamProfileGeometryType.DoubleTapered);
            }
            else
                    if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.SingleTapered)
            {
                newprofile = GetNewProfile(LorvaraCellBeamProfileGeometryType.SingleTapered);
            }
            else
            {
                throw new NotSupportedException();
            }
            // The profile is attached before its fields are set, so an exception later in this
            // method leaves a partly filled profile on CellBeam.
            elem_data.GeometryProfile = newprofile;

            newprofile.CallUpdate = false;
            newprofile.SupportOffset = xmlModel.SupportOffset;

            newprofile.Span = xmlModel.Span;
            // Grades are stored as text in the XML model and parsed by GetGrade, which throws for
            // any string SteelGrade cannot parse.
            newprofile.TopSecGradeType = GetGrade(xmlModel.TopSecGradeType);
            newprofile.BotSecGradeType = GetGrade(xmlModel.BotSecGradeType);
            newprofile.TopTeeLeftDepth = xmlModel.TopTeeLeftDepth;
            newprofile.TopTeeRightDepth = xmlModel.TopTeeRightDepth;
            newprofile.BotTeeLeftDepth = xmlModel.BotTeeLeftDepth;
            newprofile.BotTeeRightDepth = xmlModel.BotTeeRightDepth;
            newprofile.CuttingType = xmlModel.CuttingType;
            newprofile.UseV7TeeDepthLimit = xmlModel.UseV7TeeDepthLimit;

            // A table index of -1 marks a section that is not a table entry. Two valid indices
            // select sections by shape and index. Two -1 values use the eight explicit dimensions.
            // One of each is rejected with NotSupportedException.
            int topSecTableIndex = xmlModel.TopSecTableIndex;
            int botSecTableIndex = xmlModel.BotSecTableIndex;
            if ((topSecTableIndex != -1) && (botSecTableIndex != -1))
            {
                LorvaraCrossSectionType tscType = xmlModel.TopSecShape;
                LorvaraCrossSectionType bscType = xmlModel.BotSecShape;
                newprofile.SetSecDim(tscType, topSecTableIndex, bscType, botSecTableIndex);
            }
            else
            {
                if ((topSecTableIndex == -1) && (botSecTableIndex == -1))
                {
                    // The eight explicit dimensions go to SetSecDim in the same order they are
                    // read from xmlModel; the shape fields TopSecShape and BotSecShape are not
                    // used on this path.
                    double bt = xmlModel.bt;
                    double tft = xmlModel.tft;
                    double twt = xmlModel.twt;
                    double rrt = xmlModel.rrt;
                    double bb = xmlModel.bb;
                    double tfb = xmlModel.tfb;
                    double twb = xmlModel.twb;
                    double rrb = xmlModel.rrb;
                    newprofile.SetSecDim(bt, tft, twt, rrt, bb, tfb, twb, rrb);
                }
                else
                {
                    throw new NotSupportedException();
                }
            }
            
            // Cell diameter, spacing and the distance from the left support to the first web
            // opening are copied before the stiffener settings and the individual openings.
            newprofile.Diameter = xmlModel.CellDiameter;
            newprofile.Spacing = xmlModel.CellSpacing;
            newprofile.FirstWebOpeningDistanceToLeftSupport = xmlModel.FirstWebOpeningDistanceToLeftSupport;
            
            
            newprofile.InfilStiffThk = xmlModel.InfilStiffThk;
            // Infill, ring and horizontal stiffener grades go through GetGrade as well, so an
            // unreadable grade in any of them aborts the import.
            newprofile.InfilStiffGrade = GetGrade(xmlModel.InfilStiffGrade);
            newprofile.RingStiffWidth = xmlModel.RingStiffWidth;
            newprofile.RingStiffThk = xmlModel.RingStiffThk;
            newprofile.RingStiffGrade = GetGrade(xmlModel.RingStiffGrade);
            newprofile.HorizStiffGrade = GetGrade(xmlModel.HorizStiffGrade);

            //cell data
            int numCells = xmlModel.Cells.Count;
            newprofile.WebOpeningTotalNumber = numCells;
            for (int i = 0; i < numCells; i++)
            {
                var op = xmlModel.Cells[i];
                var cell = ReadOpeningData(op);
                newprofile.Openings.Add(cell);
            }


            // CallUpdate is switched back on for every geometry type here. The curved branch below
            // turns it off again only around the radius assignment, while the double-tapered deep
            // end is set with updates left on.
            newprofile.CallUpdate = true;
            //Curved Beam
            if (xmlModel.ProfileGeometryType != LorvaraCellBeamProfileGeometryType.SinglePrismatic)
            {
                // The as casts rely on GetNewProfile having made the controller class that matches
                // this geometry type, so they do not yield null.
                if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.Curved)
                {
                    newprofile.CallUpdate = false;
                    (newprofile as LorvaraCellBeamCurvedGeometryProfileController).Radius = xmlModel.CurvedOuterRadius;
                    newprofile.CallUpdate = true;
                }
                if (xmlModel.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DoubleTapered)
                {
                    (newprofile as LorvaraCellBeamDoubleTaperedGeometryProfileController).DoubleTaperedDeepEnd = xmlModel.DoubleTaperedDeepEnd;
                }

            }
        }

        //reads the opening data from the xml file
        private LorvaraCellBeamWebOpeningBase ReadOpeningData(LorvaraXmlCellOpening xmlOp)
        {
            
            // Builds one web opening from its XML form. The opening type decides the class and
            // which stiffener objects may be attached; diameter and distance from the left are set
            // for every kind that is accepted.
            LorvaraCellBeamWebOpeningBase op;
            // ElongatedRef3 maps to a three-cell elongated opening and ElongatedRef6 to a two-cell
            // one. Horizontal plate stiffeners, top and bottom widths, thicknesses and applied
            // sides, are created only when stif_Type is HORIZPLATE.
            if ((xmlOp.OpeningType == LorvaraWebOpeningType.ElongatedRef3) || (xmlOp.OpeningType == LorvaraWebOpeningType.ElongatedRef6))
            {
                op = new LorvaraCellBeamElongatedWebOpening();
                (op as LorvaraCellBeamElongatedWebOpening).ElongatationType = xmlOp.OpeningType == LorvaraWebOpeningType.ElongatedRef3 ?
                    LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType.ThreeCells :
                    LorvaraCellBeamElongatedWebOpening.LorvaraElongatationType.TwoCells;
                if (xmlOp.stif_Type == LorvaraXmlStiffTypes.HORIZPLATE)
                {
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff = new LorvaraCellBeamHorizStiff();
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff.TopPlate.Width = xmlOp.HorizPlateStiff.TopPlate_Width;
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff.TopPlate.Thk = xmlOp.HorizPlateStiff.TopPlate_Thk;
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff.BtmPlate.Width = xmlOp.HorizPlateStiff.BtmPlate_Width;
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff.BtmPlate.Thk = xmlOp.HorizPlateStiff.BtmPlate_Thk;
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff.TopAppliedSides = xmlOp.HorizPlateStiff.TopAppliedSides;
                    (op as LorvaraCellBeamElongatedWebOpening).HorizStiff.BtmAppliedSides = xmlOp.HorizPlateStiff.BtmAppliedSides;
                }
                
            }
            else if (xmlOp.OpeningType == LorvaraWebOpeningType.Circular)
            {
                // Circular openings can have an infill and a ring stiffener independently, each
                // created only when the XML asks for it.
                op = new LorvaraCellBeamCircularWebOpening();
                // xmlOp.InfilStiff is read for every circular opening with no null check. An
                // infill type of None leaves the opening's InfilStiff unset.
                if (xmlOp.InfilStiff.infil_Type != LorvaraCellBeamWebOpeningInfilType.None)
                {
                    (op as LorvaraCellBeamCircularWebOpening).InfilStiff = new LorvaraCellBeamInfilStiff();
                    (op as LorvaraCellBeamCircularWebOpening).InfilStiff.InfilType = xmlOp.InfilStiff.infil_Type;
                    (op as LorvaraCellBeamCircularWebOpening).InfilStiff.Thickness = xmlOp.InfilStiff.Thk;
                }
                if (xmlOp.stif_Type == LorvaraXmlStiffTypes.RING)
                {
                    (op as LorvaraCellBeamCircularWebOpening).RingStiff = new LorvaraCellBeamRingStiff();
                    (op as LorvaraCellBeamCircularWebOpening).RingStiff.Thickness = xmlOp.RingStiff.Thk;
                    (op as LorvaraCellBeamCircularWebOpening).RingStiff.Width = xmlOp.RingStiff.Width;
                }
            }
            else
            {
                // Any opening type other than the two elongated kinds and Circular is rejected
                // instead of being skipped, which stops the whole profile import.
                throw new NotSupportedException();
            }

            op.Diameter = xmlOp.Diameter;
            op.DistanceFromLeft = xmlOp.DistanceFromLeft;
            return op;
        }

        //converts various types of grade properties into a proper useable grade
        private static SteelGrade GetGrade(string XmlGrade)
        {
            // TryParse is used so that a failed parse becomes a NotSupportedException rather than
            // an unset grade; no default grade is substituted.
            SteelGrade Grade;
            if (SteelGrade.TryParse(XmlGrade, out Grade))
                return Grade;
            else
                throw new NotSupportedException();
        }

        //Look! It's a factory!!!
        private static LorvaraCellBeamSingleSegmentGeometryProfileController GetNewProfile(LorvaraCellBeamProfileGeometryType type)
        {
            // Returns a new controller on each call for each of the five geometry types and throws
            // for any other value. ReadProfileData's later casts depend on the returned class
            // matching the type.
            LorvaraCellBeamSingleSegmentGeometryProfileController profile;
            if (type == LorvaraCellBeamProfileGeometryType.SinglePrismatic)
            {
                profile = new LorvaraCellBeamSinglePrismaticGeometryProfileController();
            }
            else
                if (type == LorvaraCellBeamProfileGeometryType.DoublePrismatic)
                {
                    profile = new LorvaraCellBeamDoublePrismaticGeometryProfileController();
                }
                else
                    if (type == LorvaraCellBeamProfileGeometryType.SingleTapered)
                    {
                        profile = new LorvaraCellBeamSingleTaperedGeometryProfileController();
                    }
                    else
                        if (type == LorvaraCellBeamProfileGeometryType.DoubleTapered)
                        {
                            profile = new LorvaraCellBeamDoubleTaperedGeometryProfileController();
                        }
                        else
                            if (type == LorvaraCellBeamProfileGeometryType.Curved)
                            {
                                profile = new LorvaraCellBeamCurvedGeometryProfileController();
                            }
                            else
                            {
                                throw new NotSupportedException();
                            }

            return profile;
        }

        /// <summary>
        /// Instance (static)
        /// </summary>
        public static LorvaraCellBeamXmlModelImportHandler Instance = new LorvaraCellBeamXmlModelImportHandler();
    }
}
