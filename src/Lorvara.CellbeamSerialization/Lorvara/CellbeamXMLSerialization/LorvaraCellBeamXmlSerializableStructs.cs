/*
 * Defines the XML-serializable tree for a cell beam project: groups hold models and nested groups,
 * and each model carries flat values plus nested objects for the slab, restraints, studs, loads,
 * stiffeners and web openings. Save on a group walks a project model group, turns each of its
 * models into an XML model through the export handler singleton, and recurses into sub groups, so
 * the XML tree mirrors the group tree. Load goes the other way: it creates a project group under a
 * given parent, rebuilds each model through the import handler singleton, adds it to that new
 * group, then recurses. Save expects a fresh, empty instance, because it appends to Models and
 * Groups rather than replacing them.
 */
using Lorvara.Core;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Engineering.Eurocode;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace Lorvara.CellbeamXMLSerialization
{
    #region LorvaraXmlGroup
    /// <summary>
    /// One node of the saved group tree, holding the group's own models and its child groups, each
    /// written by the same class.
    /// </summary>
    public class LorvaraCellBeamXmlGroup
    {
        /// <summary>
        /// Serialized as an attribute of the group element rather than as a child element.
        /// </summary>
        [XmlAttribute]
        public string Name;

        [XmlAttribute]
        public string TreeIndex = "";

        /// <summary>
        /// With no XmlArray name override, the wrapper element takes the field name, and each model
        /// inside it is also written as an element named Models.
        /// </summary>
        [XmlArrayItem(typeof(LorvaraCellBeamXmlModel), ElementName = "Models")]
        public List<LorvaraCellBeamXmlModel> Models = new List<LorvaraCellBeamXmlModel>();

        /// <summary>
        /// Child groups are nested as Groups elements inside a Groups wrapper, so the XML nesting
        /// depth follows the depth of the project's group tree.
        /// </summary>
        [XmlArray]
        [XmlArrayItem(typeof(LorvaraCellBeamXmlGroup), ElementName = "Groups")]
        public List<LorvaraCellBeamXmlGroup> Groups = new List<LorvaraCellBeamXmlGroup>();


        /// <summary>
        /// Fills this instance from the given group and then its sub groups, depth first. Anything
        /// already in Models or Groups stays, and the new entries are added after it.
        /// </summary>
        public void Save(LorvaraCellBeamProject project, LorvaraCellBeamModelGroup modelGroup)
        {
            this.Name = modelGroup.Name;
            this.TreeIndex = modelGroup.TreeIndex;

            LorvaraSingleBeamModel[] subModels;
            // The models come back through an out array, which may be null. The guard below then
            // skips the model loop and still saves the sub groups.
            project.GetModelsInGroup(modelGroup, out subModels);
            if (subModels != null)
            {
                foreach (LorvaraSingleBeamModel subModel in subModels)
                {
                    // Each model is converted on its own, in the order the project returns them,
                    // so the XML order of Models follows that order.
                    var newModel = LorvaraCellBeamXmlModelExportHandler.Instance.WriteBeamModelData(subModel);
                    this.Models.Add(newModel);
                }
            }


            foreach (LorvaraCellBeamModelGroup subModelGroup in modelGroup.SubModelGroups)
            {
                // The child is added to Groups before it is filled. Groups therefore keeps the
                // order of SubModelGroups even though each child's Save recurses further before
                // the next sibling starts.
                var subGroup = new LorvaraCellBeamXmlGroup();
                this.Groups.Add(subGroup);
                subGroup.Save(project, subModelGroup);
            }
        }

        /// <summary>
        /// Recreates one saved group under parentGroup and then its descendants. Name and the child
        /// list come from xmlGroup, while TreeIndex and Models come from this instance; the
        /// recursive call passes the same object in both places, so the two sources coincide below
        /// the top level.
        /// </summary>
        public void Load(
            LorvaraCellBeamProject project,
            LorvaraCellBeamModelGroup parentGroup,
            LorvaraCellBeamXmlGroup xmlGroup)
        {
            LorvaraCellBeamModelGroup newGroup;
            // The group must exist before any model or child can be added, since all of them take
            // newGroup as their parent.
            project.AddNewModelGroup(xmlGroup.Name, parentGroup, out newGroup);
            // TreeIndex is not passed to AddNewModelGroup, so it is copied onto the created group
            // afterwards.
            newGroup.TreeIndex = this.TreeIndex;

            if (this.Models != null)
            {
                foreach (LorvaraCellBeamXmlModel xmlModel in this.Models)
                {
                    // Each model is rebuilt and attached in the saved order. No check is made for
                    // duplicate names within the group.
                    var newModel = LorvaraCellBeamXmlModelImportHandler.Instance.ReadBeamModelData(xmlModel);
                    project.AddNewModel(newGroup, newModel);
                }
            }

            foreach (LorvaraCellBeamXmlGroup subXmlGroup in xmlGroup.Groups)
            {
                // Recursion ends at groups whose Groups list is empty; the field initializer makes
                // that list empty, not null, when no Groups element was read.
                subXmlGroup.Load(project, newGroup, subXmlGroup);
            }
        }
    }
    #endregion LorvaraXmlGroup

    #region LorvaraXmlModel
    /// <summary>
    /// Flat transfer record for one beam model. Only Name is an attribute; every other public field
    /// becomes a child element named after the field.
    /// </summary>
    public class LorvaraCellBeamXmlModel
    {
        [XmlAttribute]
        public string Name;

        /// <summary>
        /// Empty-string defaults mean a file without these elements still yields non-null strings.
        /// Strings without an initializer, such as Revision, stay null when absent.
        /// </summary>
        public string TreeIndex = "";

        public string ModelGroup = "";

        public bool GeneratedBy3Party;
        public string Revision;
        public string ProjectReference;
        public string ClientName;
        public string CompanyName;
        public string ModelGUID;
        public string JobNo;
        public string Engineer;
        public string BeamReference;
        public LorvaraCellBeamSingleBeamModelType ModelBeamType;
        public LorvaraBuildingType BuildingType;
        public LorvaraCellBeamSingleBeamModelTemplate Template;
        public string DataSource;
        public LorvaraDesignCodeType DesignCode;
        public LorvaraECAnnexType ECAnnexType;
        public bool CompositeDesign;
        public bool FENVAVIAStudded;
        public bool Side1Perpendicular;
        public bool Side2Perpendicular;
        public double FloorSide1Spacing;
        public double FloorSide2Spacing;
        public bool BeamLoad_FloorLoads_ImposedLoadReduction;
        public LorvaraSlabType SlabType;
        public LorvaraCellBeamConstructionType ConstructionType;
        /// <summary>
        /// Nested objects and lists start as new instances. A file that omits them still
        /// deserializes to empty defaults instead of null references.
        /// </summary>
        public LorvaraXmlSlab Slab = new LorvaraXmlSlab();
        public double ImposedOccupancyLoad;
        public double ImposedPartitionsLoad;
        public bool ImposedLoadReduction;
        public double ConstructionLoad;
        public double WindUpLoad;
        public double WindDownLoad;
        public double SnowLoad;
        public double CeilingServiecesFinishesLoad;
        public double NonStrcturalScreedLoad;
        public double MinDeadLoad;
        public double PondingEffectLoad;
        public double Altitude;
        public LorvaraEC.LorvaraECCategoryOfLoadedArea Cat;
        public double ImposedAsPermanentRatio;
        public double NaturalFreqLimit;
        public double ImposedDeflectionLimit;
        public bool FireDesign;
        public bool DeckVoidsFilled;
        public bool Propped;
        public LorvaraCellBeamProfileGeometryType ProfileGeometryType;
        public double SupportOffset;
        public double Span;
        public bool EdgeElement;
        public bool Cantilever;
        public double CurvedOuterRadius;
        public double Offset;
        public double OverallDepthLeftEnd;
        public double OverallDepthRightEnd;
        public double ThetaB;
        public double ThetaT;
        public LorvaraCellBeamProfileCuttingType CuttingType;
        public bool UseV7TeeDepthLimit;
        public string BotSecGradeType;
        public double BotTeeLeftDepth;
        public double BotTeeRightDepth;
        public string TopSecGradeType;
        public double TopTeeLeftDepth;
        public double TopTeeRightDepth;
        public double HorizForce_construction;
        public double HorizForce_dead;
        public double HorizForce_live;
        public double HorizForce_NormalSnow;
        public double HorizForce_ExSnow;
        public double HorizForce_superdead;
        public double HorizForce_winddown;
        public double HorizForce_windup;
        public double LeftEndMoment_construction;
        public double LeftEndMoment_dead;
        public double LeftEndMoment_live;
        public double LeftEndMoment_NormalSnow;
        public double LeftEndMoment_ExSnow;
        public double LeftEndMoment_superdead;
        public double LeftEndMoment_winddown;
        public double LeftEndMoment_windup;
        public double RightEndMoment_construction;
        public double RightEndMoment_dead;
        public double RightEndMoment_live;
        public double RightEndMoment_NormalSnow;
        public double RightEndMoment_ExSnow;
        public double RightEndMoment_superdead;
        public double RightEndMoment_winddown;
        public double RightEndMoment_windup;
        public int TopSecTableIndex;
        public int BotSecTableIndex;
        public LorvaraCrossSectionType TopSecShape;
        public LorvaraCrossSectionType BotSecShape;
        public double bt;
        public double tft;
        public double twt;
        public double rrt;
        public double bb;
        public double tfb;
        public double twb;
        public double rrb;
        public double CellDiameter;
        public double CellSpacing;
        public double FirstWebOpeningDistanceToLeftSupport;
        public double InfilStiffThk;
        public string InfilStiffGrade;
        public double RingStiffWidth;
        public double RingStiffThk;
        public string RingStiffGrade;
        public string HorizStiffGrade;
        public LorvaraCellBeamDoubleTaperedDeepEnd DoubleTaperedDeepEnd;
        public LorvaraXmlBeamRestraint Restraints = new LorvaraXmlBeamRestraint();
        public LorvaraXmlStudArrangement Studs = new LorvaraXmlStudArrangement();
        public LorvaraXmlAutomateOptions AutoOption = new LorvaraXmlAutomateOptions();
        public LorvaraXmlHorizPlateStiff HorizStiff = new LorvaraXmlHorizPlateStiff();
        public LorvaraXmlInfilStiff InfilStiff = new LorvaraXmlInfilStiff();
        /// <summary>
        /// Declared with the abstract load type. Each entry is one of the two concrete load classes
        /// below, and GetLoadType tells readers which one without a type test.
        /// </summary>
        public List<LorvaraXmlLoad> DirectLoads = new List<LorvaraXmlLoad>();
        public List<LorvaraXmlLoadCombination> LoadCombinations = new List<LorvaraXmlLoadCombination>();
        public LorvaraXmlRingStiff RingStiff = new LorvaraXmlRingStiff();
        public List<LorvaraXmlSlabOpening> SlabOpenings = new List<LorvaraXmlSlabOpening>();
        public List<LorvaraXmlTransverseBeam> TransverseBeams = new List<LorvaraXmlTransverseBeam>();
        public List<LorvaraXmlCellOpening> Cells = new List<LorvaraXmlCellOpening>();
    }

    #region LorvaraSlab
    /// <summary>
    /// Slab settings in one object, holding both deck fields and the PC-prefixed fields side by
    /// side.
    /// </summary>
    public class LorvaraXmlSlab
    {
        /// <summary>
        /// Starts as Invalid, and a deserialized slab without a ConcreteType element keeps that
        /// value.
        /// </summary>
        public LorvaraConcreteType ConcreteType = LorvaraConcreteType.Invalid;
        public double AlphaL;
        public double AlphaS;
        public double ConcreteDryDensity;
        public double ConcreteWetDensity;
        public string ConcreteGrade;
        public double CubeStrength;
        public double CylinderStrength;
        public double Depth;
        public double MeshArea;
        public double Meshpy;
        public string MeshType;
        public int DeckPublicId;
        public int DeckCountryId;
        public LorvaraCountry DeckCountry = LorvaraCountry.Undefined;
        public bool ProppedDeck;
        public bool StandardDeck;
        public double DeckSheetThickness;
        public string DeckName;
        public double DeckYieldingStrength;
        public bool DeckContinuous;
        public bool DeckIncludeAsReinf;
        public double DeckCrestWidth;
        public double DeckTroughWidth;
        public double DeckTroughSpacing;
        public double DeckOverallDepthIncludingCrestStiffener;
        public double DeckOverallDepthExcludingCrestStiffener;
        public double DeckWeight;
        public bool EnPlugType;
        public int PCPublicId;
        public bool PCStandard;
        public string PCManufacturer;
        public string PCName;
        public double PCUnitDepth;
        public double PCUnitWeight;
        public double PCUnitBreadth;
        public double PCCellBreadth;
        public double PCCellDepth;
        public double PCEndShearRes;
        public double PCCellPitch;
    }
    #endregion LorvaraSlab

    #region LorvaraSlabOpening
    public class LorvaraXmlSlabOpening
    {
        public LorvaraSlabOpeningSide Side = LorvaraSlabOpeningSide.Invalid;
        public double Length;
        public double Width;
        public double X;
        public double Y;
    }
    #endregion LorvaraSlabOpening

    #region LorvaraBeamRestraint
    public class LorvaraXmlBeamRestraint
    {
        public double DefaultAxialSpacing;
        public double DefaultBottomSpacing;
        public double DefaultTopSpacing;
        /// <summary>
        /// Unlike the list fields on the model, these arrays have no initializer and remain null
        /// when nothing is assigned or read.
        /// </summary>
        public LorvaraRestraintData[] Axial;
        public LorvaraRestraintData[] Bottom;
        public LorvaraRestraintData[] Top;
        /// <summary>
        /// Each of the three restraint type fields starts as Invalid until it is assigned or read.
        /// </summary>
        public LorvaraBeamRestraintType AxialType = LorvaraBeamRestraintType.Invalid;
        public LorvaraBeamRestraintType BottomType = LorvaraBeamRestraintType.Invalid;
        public LorvaraBeamRestraintType TopType = LorvaraBeamRestraintType.Invalid;
    }
    #endregion LorvaraBeamRestraint

    #region LorvaraXmlStudArrangement
    public class LorvaraXmlStudArrangement
    {
        public LorvaraStudType Type = LorvaraStudType.Invalid;
        public double UltimateTensileStrength;
        /// <summary>
        /// These arrays are also left null by default, so readers must allow for a missing array as
        /// well as an empty one.
        /// </summary>
        public double[] Spacings;
        public double[] NumberInTroughOrGroup;
        public double Height;
        public double Diameter;
        public double SCost;
        public double[] ZoneLengths;
        public double Cost;
    }
    #endregion LorvaraXmlStudArrangement

    #region LorvaraXmlLoadCombination
    /// <summary>
    /// Partial factors for one load combination, one for each load category named in the fields,
    /// plus its limit state, name and number.
    /// </summary>
    public class LorvaraXmlLoadCombination
    {
        /// <summary>
        /// Defaults to Persistent rather than an Invalid member, so a combination read without this
        /// element is treated as persistent.
        /// </summary>
        public LorvaraDesignSituation DesignSituation = LorvaraDesignSituation.Persistent;
        public double SafetyPartialDeadFactor;
        public double SafetyPartialLiveFactor;
        public double SafetyPartialNormalSnowFactor;
        public double SafetyPartialExceptionalSnowFactor;
        public double SafetyPartialSuperDead;
        public double SafetyPartialWindDownFactor;
        public double SafetyPartialWindUpFactor;

        public bool IncludeInReporting;
        public bool UseMinDeadLoad;

        public LorvaraLimitState LimitState;
        public string Name;
        public int No;
    }
    #endregion LorvaraXmlLoadCombination

    #region LorvaraXmlAutomateOptions
    /// <summary>
    /// Holds three automate option values, each paired by name with a value field below (depth,
    /// diameter and pitch), together with an overall status flag.
    /// </summary>
    public class LorvaraXmlAutomateOptions
    {
        public LorvaraCellBeamAutomateOptions AutomatedDepthOption;
        public LorvaraCellBeamAutomateOptions AutomatedDiameterOption;
        public LorvaraCellBeamAutomateOptions AutomatedPitchOption;
        public bool AutomatedStatus;
        public double CellPitch;
        public double Depth;
        public double Diameter;
    }
    #endregion LorvaraXmlAutomateOptions

    #region LorvaraXmlTransverseBeam
    public class LorvaraXmlTransverseBeam
    {
        /// <summary>
        /// Defaults to Left, so a transverse beam saved without a Side element loads on the left
        /// side.
        /// </summary>
        public LorvaraBeamSides Side = LorvaraBeamSides.Left;
        public double Mass;
        public double Location;
    }
    #endregion LorvaraXmlTransverseBeam

    #region LorvaraLoad
    /// <summary>
    /// Common base for the direct loads. SourceId is shared by both kinds, and each subclass adds
    /// its own positions and magnitudes.
    /// </summary>
    public abstract class LorvaraXmlLoad
    {
        /// <summary>
        /// Pins Point to 0 and Distributed to 1 explicitly, so the numeric values stay the same if
        /// members are reordered.
        /// </summary>
        public enum XmlLoadType
        {
            Point = 0,
            Distributed = 1
        }

        public int SourceId;


        /// <summary>
        /// Each concrete subclass returns its own fixed member, and none of them reads any field to
        /// decide.
        /// </summary>
        public abstract XmlLoadType GetLoadType();
    }

    #region LorvaraPointLoad
    /// <summary>
    /// A single value at one location along the beam.
    /// </summary>
    public class LorvaraXmlPointLoad : LorvaraXmlLoad
    {
        public double Location;
        public double Value;


        public override XmlLoadType GetLoadType() { return XmlLoadType.Point; }
    }
    #endregion LorvaraPointLoad

    #region LorvaraDistributedLoad
    /// <summary>
    /// A load between Location1 and Location2, with Value1 and Value2 as the values at those two
    /// locations.
    /// </summary>
    public class LorvaraXmlDistributedLoad : LorvaraXmlLoad
    {
        public double Location1;
        public double Location2;
        public double Value1;
        public double Value2;

        public override XmlLoadType GetLoadType() { return XmlLoadType.Distributed; }
    }
    #endregion LorvaraDistributedLoad
    #endregion LorvaraLoad

    #region LorvaraCellOpening
    /// <summary>
    /// One web opening, placed by DistanceFromLeft, with its own stiffener objects alongside the
    /// model-level ones.
    /// </summary>
    public class LorvaraXmlCellOpening
    {
        public double Diameter;
        /// <summary>
        /// Starts as Invalid when no opening type is read.
        /// </summary>
        public LorvaraWebOpeningType OpeningType = LorvaraWebOpeningType.Invalid;
        public LorvaraXmlStiffTypes stif_Type;

        /// <summary>
        /// All three stiffener objects are created for every opening, whatever stif_Type holds, so
        /// none of them is null after construction.
        /// </summary>
        public LorvaraXmlHorizPlateStiff HorizPlateStiff = new LorvaraXmlHorizPlateStiff();
        public LorvaraXmlInfilStiff InfilStiff = new LorvaraXmlInfilStiff();
        public LorvaraXmlRingStiff RingStiff = new LorvaraXmlRingStiff();

        public double DistanceFromLeft;
    }
    #endregion LorvaraCellOpening

    #region Extra Cell Opening Transfer Objects
    /// <summary>
    /// Top and bottom plates each have a width, thickness and an applied-sides count, stored as
    /// separate fields rather than a shared plate type.
    /// </summary>
    public class LorvaraXmlHorizPlateStiff
    {
        public double TopPlate_Width;
        public double TopPlate_Thk;
        public double BtmPlate_Width;
        public double BtmPlate_Thk;
        public int TopAppliedSides;
        public int BtmAppliedSides;
    }

    public class LorvaraXmlRingStiff
    {
        public double Thk;
        public double Width;
    }

    /// <summary>
    /// Thickness plus infil type, where the type starts as Invalid until it is set or read.
    /// </summary>
    public class LorvaraXmlInfilStiff
    {
        public double Thk;
        public LorvaraCellBeamWebOpeningInfilType infil_Type = LorvaraCellBeamWebOpeningInfilType.Invalid;
    }
    #endregion Extra Cell Opening Transfer Objects
}
#endregion LorvaraXmlModel
