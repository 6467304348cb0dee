/*
 * Holds the values that describe one cellular composite beam model as plain mutable public fields.
 * These cover the bottom and top tee sections, span and geometry, load cases, concrete slab, steel
 * deck or precast units, shear studs, openings, stiffeners, fire protection and automation
 * settings. The type has no methods, so code that reads or writes the cbx data fills and consumes
 * these fields directly. Nothing here validates a field or keeps it consistent with another. Apart
 * from the initialisers shown, each field starts at its language default (0, false, null or the
 * zero-valued enum), so readers must expect null in uninitialised lists, arrays and strings.
 */
using Lorvara.Core;
using System.Collections.Generic;
using System.Data.Common;
using System.Runtime.CompilerServices;

namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// This class stores all the cbxfile information as a data structure
    /// </summary>
    internal class LorvaraCellBeamCbxFileData
    {


        #region HiddenProperty
        /// <summary>
        /// The bottom tee fields mirror the top tee fields one for one: bf, parent section depth,
        /// RolledBeamType, rr, size, tf, tw, grade name, left and right end depths, and py. Any
        /// change to one group's shape leaves the two groups out of step unless it is made on both.
        /// </summary>
        public double BeamBotTeeSection_CrossSection_bf;
        public double BotTeeParentSectionDepth;//粱的底部的翼缘的长度
        public LorvaraCbxRolledBeamType BeamBotTeeSection_CrossSection_RolledBeamType;
        public double BeamBotTeeSection_CrossSection_rr;
        public string BeamBotTeeSection_CrossSection_size;
        public double BeamBotTeeSection_CrossSection_tf;
        public double BeamBotTeeSection_CrossSection_tw;
        public string BeamBotTeeSection_Grade_Name;
        public double OverallBotTeeLeftEndDepth;  //上下连翼缘板之间的距离 左端
        public double OverallBotTeeRightEndDepth;   //上下连翼缘板之间的距离 右端
        public double BeamBotTeeSection_py;
        public LorvaraCbxBeamGeometry BeamGeometry;
        public double BeamLength;
        /// <summary>
        /// The axial, left end moment and right end moment groups each hold the same seven cases:
        /// Construction, Dead, Live, Snow, SuperDead, WindDown and WindUp. Twenty-one values in
        /// total describe end moments and axial load, and a new case needs a field in every group
        /// to stay parallel.
        /// </summary>
        public double BeamLoad_Axial_Construction;
        public double BeamLoad_Axial_Dead;
        public double BeamLoad_Axial_Live;
        public double BeamLoad_Axial_Snow;
        public double BeamLoad_Axial_SuperDead;
        public double BeamLoad_Axial_WindDown;
        public double BeamLoad_Axial_WindUp;
        /// <summary>
        /// This floor load group mixes load magnitudes with limits and a ratio, and includes one
        /// bool, ImposedLoadReduction, so not every member here is a load value.
        /// </summary>
        public double BeamLoad_FloorLoads_CeilingServiecesFinishes;
        public double BeamLoad_FloorLoads_ImposedAsPermanentRatio;
        public double BeamLoad_FloorLoads_ImposedConstruction;
        public double BeamLoad_FloorLoads_ImposedDeflectionLimit;
        public bool BeamLoad_FloorLoads_ImposedLoadReduction;
        public double BeamLoad_FloorLoads_Imposedoccupancy;
        public double BeamLoad_FloorLoads_ImposedPartitions;
        public double BeamLoad_FloorLoads_MinDead;
        public double BeamLoad_FloorLoads_NaturalFreqLimit;
        public double BeamLoad_FloorLoads_NonStrcturalScreed;
        public double BeamLoad_FloorLoads_Snow;
        public double BeamLoad_FloorLoads_TotalDeflectionLimit;
        public double BeamLoad_FloorLoads_WindDown;
        public double BeamLoad_FloorLoads_WindUp;
        public double BeamLoad_LeftEndMoment_Construction;
        public double BeamLoad_LeftEndMoment_Dead;
        public double BeamLoad_LeftEndMoment_Live;
        public double BeamLoad_LeftEndMoment_Snow;
        public double BeamLoad_LeftEndMoment_SuperDead;
        public double BeamLoad_LeftEndMoment_WindDown;
        public double BeamLoad_LeftEndMoment_WindUp;
        public double BeamLoad_RightEndMoment_Construction;
        public double BeamLoad_RightEndMoment_Dead;
        public double BeamLoad_RightEndMoment_Live;
        public double BeamLoad_RightEndMoment_Snow;
        public double BeamLoad_RightEndMoment_SuperDead;
        public double BeamLoad_RightEndMoment_WindDown;
        public double BeamLoad_RightEndMoment_WindUp;
        public LorvaraCbxBeamLocation BeamLocation;
        public string BeamReference;
        public double BeamSpan;
        public double BeamTopTeeSection_CrossSection_bf;
        public double TopTeeParentSectionDepth;//粱的顶部的翼缘的长度
        public LorvaraCbxRolledBeamType BeamTopTeeSection_CrossSection_RolledBeamType;
        public double BeamTopTeeSection_CrossSection_rr;
        public string BeamTopTeeSection_CrossSection_size;
        public double BeamTopTeeSection_CrossSection_tf;
        public double BeamTopTeeSection_CrossSection_tw;
        public string BeamTopTeeSection_Grade_Name;
        public double OverallTopTeeLeftEndDepth;    //粱的上部的翼缘最大的距离 左端
        public double OverallTopTeeRightEndDepth;   //粱的上部的翼缘最大的距离 右端
        public double BeamTopTeeSection_py;
        public LorvaraCbxBeamType BeamType;
        public LorvaraCbxBuildingType buildingtype;
        public string cbxDataSource;
        /// <summary>
        /// Both cross-section indexes start at -1 rather than 0, so a new object can be told apart
        /// from one whose index points at position zero. Code that uses them to index a list has to
        /// handle the negative value first.
        /// </summary>
        public int BeamBotTeeSection_CrossSection_index = -1;
        public int BeamTopTeeSection_CrossSection_index = -1;
        /// <summary>
        /// Starts as an empty string rather than null, so string members can be called on it before
        /// it is assigned without throwing.
        /// </summary>
        public string ConcreteSlab_MeshType = string.Empty;
        /// <summary>
        /// Cells has no initialiser and stays null until assigned, unlike Transversebeams and
        /// BeamLoad_Loads. Check it for null before enumerating or adding.
        /// </summary>
        public List<LorvaraCbxCellOpening> Cells;
        public double ConcreteSlab_AlphaL;
        public double ConcreteSlab_AlphaS;
        public double ConcreteSlab_ConcreteDryDensity;
        public LorvaraCbxConcreteType ConcreteSlab_ConcreteType;
        public double ConcreteSlab_ConcreteWetDensity;
        public double ConcreteSlab_CubeStrength;
        public double ConcreteSlab_CylinderStrength;
        public double ConcreteSlab_Depth;
        public double ConcreteSlab_MeshArea;
        public double ConcreteSlab_Meshpy;
        public LorvaraCbxConstructionType ConstructionType;
        public double Cost;
        public double CostP;
        public double CurvedOuterRadius;
        public LorvaraCbxDesignCodeType DesignCode;
        public LorvaraCbxDesignType DesignType;
        public bool DPside1;
        public bool DPside2;
        public string Engineer;
        public double FloorSide1;
        public double FloorSide2;
        public LorvaraCbxFloorType FloorType;
        public string GeneralInfo_ClientName;
        public string GeneralInfo_CompanyName;
        public string GUID;
        public string JobNo;
        /// <summary>
        /// LoadCombinations is null on a new object, just like Cells and SlabOpenings, so a caller
        /// must create the list before adding combinations.
        /// </summary>
        public List<LorvaraCbxLoadCombination> LoadCombinations;
        public string logFileName;
        public int numZones;
        public double Offset;
        public double OverallDepthLeftEnd;
        public double OverallDepthRightEnd;
        public double PCUnit_Depth;
        public LorvaraCbxPCUintType PCUnit_PCUintType;
        public double PCUnit_Weight;
        public string ProjectReference;
        public bool Propped;
        public string revision;
        /// <summary>
        /// SlabOpenings is also null until assigned, so check for null before enumerating or
        /// adding.
        /// </summary>
        public List<LorvaraCbxSlabOpening> SlabOpenings;
        public bool SteelDeck_Continuous;
        public int SteelDeck_Country;
        public double SteelDeck_CrestWidth;
        public LorvaraCbxDeckType SteelDeck_DeckType;
        public double SteelDeck_Depth1;
        public double SteelDeck_Depth2;
        public double SteelDeck_DistBetweenTroughStiffCenter;
        public int SteelDeck_Id;
        public bool SteelDeck_Propped;
        public double SteelDeck_py;
        public double SteelDeck_SheetThickness;
        public double SteelDeck_TroughSpacing;
        public double SteelDeck_TroughStiffNo;
        public double SteelDeck_TroughStiffWidth;
        public double SteelDeck_TroughWidth;
        public double SteelDeck_Weight;
        public double StudArrangement_cost;
        public double StudArrangement_dia;
        public double StudArrangement_fu;
        public double StudArrangement_h;
        /// <summary>
        /// The stud arrangement arrays are null until assigned, and nothing in this class ties
        /// their lengths to each other or to numZones. Code walking them side by side has to check
        /// each length itself.
        /// </summary>
        public double[] StudArrangement_NoPT;
        public double[] StudArrangement_s;
        public LorvaraCbxStudType StudArrangement_stud_Type;
        public double[] StudArrangement_x2;
        public double[] StudArrangement_zlen;
        public LorvaraCbxSupportType SupportType;
        public double ThetaB;
        public double ThetaT;
        /// <summary>
        /// Created as an empty list, so transverse beams can be added straight away. An empty list,
        /// not null, is what a beam without transverse beams carries.
        /// </summary>
        public List<LorvaraCbxTransverseBeam> Transversebeams = new List<LorvaraCbxTransverseBeam>();

        /// <summary>
        /// The PCUnit_ fields from here on carry built-in starting values, so a new object already
        /// describes a precast unit even if the cbx data never sets them. Plain assignment
        /// overwrites each value.
        /// </summary>
        public double PCUnit_BarArea = 252;      //预制板钢丝网的截面
        public double PCUnit_Gap = 100;
        /// <summary>
        /// The default name includes trailing spaces, so an exact comparison with a trimmed name
        /// such as "Generic" does not match.
        /// </summary>
        public string PCUnit_Name = "Generic        ";  //预制板の名前
        public double PCUnit_pyBar = 460;                 //预制板钢丝网屈 服强度
        public double PCUnit_Thickness = 50;     //预制板の厚さ
        public double PCUnit_Width = 600;        //预制板の幅
        #endregion

        #region feild
        /// <summary>
        /// Analysed and FAIL are independent flags with nothing here linking them, and both are
        /// false on a new object. A caller reading FAIL cannot tell from this class alone whether
        /// an analysis has run.
        /// </summary>
        public bool Analysed;//要不要做分析
        public bool FAIL;   //计算结果是否失败


        public bool Automation_Requested;//要不要automation the beam to optimise overall cost of the steel section (structural steel and BD41 fire protection)

        /// <summary>
        /// Zero and values below 150 carry special meanings for these automation bounds, so they
        /// are not ordinary numeric limits. Code comparing a depth against them must test for those
        /// cases first.
        /// </summary>
        public double cbx_Automation_dmax;//最大的可能的Depth zero indicates no maximum depth specified.
        public double cbx_Automation_dmin;//less than 150 indicates no minimum depth specified.
        public double cbx_Automation_hmax;//linked headed shear stud maximum height
        public double cbx_Automation_hmin;//linked headed shear stud minimum height
        public double cbx_Automation_sOmax;//maximum starting point for zero to indicate no maximum depth specified.
        public double cbx_Automation_sOmin;//minimum starting point to zero to indicate no maximum depth specified.
        public double fenvavia_Automation_clearrance;//安全间隔的大小是Automation_clearrance和FireProtection之和
        public bool fenvavia_Automation_studded;//在穿扎孔的时候不用被限制是不是有stud定位的钢梁
        public double fenvavia_Automation_targetDepth;//的是在选择自动Optimise时可以设置的目标深度
        public LorvaraFenvaviaDepthStyle fenvavia_Automation_targetDepthStyle;//的是梁高的计算的方式
        public LorvaraFenvaviaInterfaceConstruction fenvavia_Automation_interfaceConstr;//优化时ComConstraint for automation 的选择
        public LorvaraCbxDeckVoid Fire_DeckVoids;//protect the void betwee the stee deck and steel beam,影响在穿扎孔的时候
        public double Fire_iFR;//fire isolation 要不要被防护
        public double Fire_iProtection;//被保护的时间
        public LorvaraFenvavia_en_plug_type fenvavia_plug_type;//是穿孔的时候是螺钉孔还是圆孔
        public bool fenvavia_TopTeeSolidFlag;//是不是solid flange
        public bool fenvavia_BotTeeSolidFlag;//是不是solid rib
        public bool fenvavia_userDefPCweight;//===属性会影响预制板的最大厚度，最小厚度，预制板的weight
        #endregion


        #region list
        /// <summary>
        /// Starts as an empty list, so loads can be appended directly, and a beam with no loads
        /// shows an empty list rather than null.
        /// </summary>
        public List<LorvaraCbxLoad> BeamLoad_Loads = new List<LorvaraCbxLoad>();
		/// <summary>
		/// The variable indicates the restraint case of the steel beam. In this way, compile the CBX file
		/// is convenient.
		/// </summary>
		public LorvaraCbxBeamRestraint BeamRestraint = new LorvaraCbxBeamRestraint();
		/// <summary>
		/// The four stiffener objects are created together with this object. Each one exists with
		/// its own defaults even when the beam has no stiffener of that kind, so their presence
		/// alone does not show that a stiffener is in use.
		/// </summary>
		public LorvaraCbxHorizPlateStiff HorizStiff = new LorvaraCbxHorizPlateStiff();
		public LorvaraCbxInfilStiff InfilStiff = new LorvaraCbxInfilStiff();
		public LorvaraCbxRingStiff RingStiff = new LorvaraCbxRingStiff();
		public LorvaraCbxWeldedTeeStiff WeldedTeeStiff = new LorvaraCbxWeldedTeeStiff();
		/// <summary>
		/// SteelDeck_Name and StudArrangement_name start empty rather than null, unlike other
		/// strings such as BeamReference, Engineer or JobNo, which stay null until assigned.
		/// </summary>
		public string SteelDeck_Name = string.Empty;
		public string StudArrangement_name = string.Empty;
		#endregion
	}
}
