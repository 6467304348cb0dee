using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using Lorvara.Core.Enums;
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    /// <summary>
    /// Provides Cell Beam Check Collection Output Data
    /// </summary>
	[DataContract(Namespace = "")]
    public class LorvaraCheckCollectionOutputBag
    {
        #region Array Cell

        /// <summary>
        /// Fill Array Values
        /// </summary>
        /// <param name="opSecNum">No of Section In the whole Beam</param>
        /// <param name="Restraints_Bot_Length">no of Restraint(Bot)</param>
        /// <param name="Restraints_Top_Length">no of Restraint(Top)</param>
        /// <param name="Restraints_Axial_Length">no of Restraint(Axial)</param>
        /// <param name="ModelBeamType">Model Beam Type</param>
        public virtual void InitializeArray(int opSecNum, int addSolidNum, LorvaraCellBeamSingleBeamModelType ModelBeamType,
            int Restraints_Top_Length, int Restraints_Bot_Length, int Restraints_Axial_Length, bool compositeCons)
        {
            // The flag is set before any array is built, so it reads true even if a later
            // allocation throws.
            this.ArrayInitialized = true;

            // Solid sections are counted after the opening sections. For example, 10 openings and
            // 2 added solid sections give 12 entries in every per-section array.
            int _nSec = opSecNum + addSolidNum;

            // Entries are appended to whatever CrossSecData already holds, so each call grows the
            // list by _nSec.
            for (int i = 0; i < _nSec; i++)
            {
                this.CrossSecData.Add(new LorvaraCrossSecOutput());
            }

            // Every per-section array below has length _nSec, so one index addresses the same
            // section in all of them.
            this.hi = new double[_nSec];
            this.Atot = new double[_nSec];
            this.Ix_s = new double[_nSec];
            this.Iy_s = new double[_nSec];
            this.rx_s = new double[_nSec];
            this.ry_s = new double[_nSec];
            this.Zt_s = new double[_nSec];
            this.Zb_s = new double[_nSec];
            this.Zy_s = new double[_nSec];
            this.ye_s = new double[_nSec];
            this.x_torsional_index = new double[_nSec];
            this.u_buckling_parameter = new double[_nSec];
            this.yp = new double[_nSec];
            this.sx = new double[_nSec];
            // Classification arrays hold each enum's default value until the checks fill them.
            this.FTc_s = new LorvaraSectionClassification[_nSec];
            this.FTc_c = new LorvaraSectionClassification[_nSec];
            this.FBc = new LorvaraSectionClassification[_nSec];
            this.WC_s = new LorvaraSectionClassification[_nSec];
            this.WC_c = new LorvaraSectionClassification[_nSec];
            this.SecCompositeLevel = new LorvaraSecCompositeLevel[_nSec];

            // Only haunched plate girders get empty point-torque arrays here. For other model
            // types these two properties are not touched, so on a fresh instance they stay null.
            if (ModelBeamType == LorvaraCellBeamSingleBeamModelType.PlateBeam)
            {
                this.PointTorque_O_ULS = new double[0];
                this.PointTorqueLoc_O_ULS = new double[0];
            }

            // Local Buckling : LTB
            this.LTB_cc_t = new double[Restraints_Top_Length];
            // The top-restraint arrays are all sized by Restraints_Top_Length. A zero count gives
            // empty arrays, not null, and a negative count throws.
            this.LTB_span_cc_t = new int[Restraints_Top_Length];
            this.LTB_Maxi_t = new double[Restraints_Top_Length];
            this.LTB_Mbari_t = new double[Restraints_Top_Length];
            this.LTB_Mbi_t = new double[Restraints_Top_Length];
            this.LTB_Smi_t = new double[Restraints_Top_Length];
            this.LTB_nti_t = new double[Restraints_Top_Length];
            this.LTB_Leffi_t = new double[Restraints_Top_Length];
            this.LTB_Pmaxi_t = new double[Restraints_Top_Length];
            this.LTB_Pbari_t = new double[Restraints_Top_Length];
            this.LTB_Pbi_t = new double[Restraints_Top_Length];
            this.LTB_pSmi_t = new double[Restraints_Top_Length];
            // Bool arrays start all false, so a segment reads as unmodified and not overridden
            // until set.
            this.LTB_lambda_mod_t = new bool[Restraints_Top_Length];
            // Only the top flange has per-segment override flags. The bottom and axial sets have
            // no matching array.
            this.LTB_OverrideCalc_t = new bool[Restraints_Top_Length];

            // The bottom-restraint arrays mirror the top set, except that there is no override
            // array.
            this.LTB_cc_b = new double[Restraints_Bot_Length];
            this.LTB_span_cc_b = new int[Restraints_Bot_Length];
            this.LTB_Maxi_b = new double[Restraints_Bot_Length];
            this.LTB_Mbari_b = new double[Restraints_Bot_Length];
            this.LTB_Mbi_b = new double[Restraints_Bot_Length];
            this.LTB_Smi_b = new double[Restraints_Bot_Length];
            this.LTB_nti_b = new double[Restraints_Bot_Length];
            this.LTB_Leffi_b = new double[Restraints_Bot_Length];
            this.LTB_Pmaxi_b = new double[Restraints_Bot_Length];
            this.LTB_Pbari_b = new double[Restraints_Bot_Length];
            this.LTB_Pbi_b = new double[Restraints_Bot_Length];
            this.LTB_pSmi_b = new double[Restraints_Bot_Length];
            this.LTB_lambda_mod_b = new bool[Restraints_Bot_Length];

            // The axial set has no nti, pSmi or lambda_mod arrays. Code that walks all three sets
            // in parallel must not expect those members here.
            this.LTB_cc_a = new double[Restraints_Axial_Length];
            this.LTB_span_cc_a = new int[Restraints_Axial_Length];
            this.LTB_Maxi_a = new double[Restraints_Axial_Length];
            this.LTB_Mbari_a = new double[Restraints_Axial_Length];
            this.LTB_Mbi_a = new double[Restraints_Axial_Length];
            this.LTB_Smi_a = new double[Restraints_Axial_Length];
            this.LTB_Leffi_a = new double[Restraints_Axial_Length];
            this.LTB_Pmaxi_a = new double[Restraints_Axial_Length];
            this.LTB_Pbari_a = new double[Restraints_Axial_Length];
            this.LTB_Pbi_a = new double[Restraints_Axial_Length];

            // Local Buckling : LTB Torsion
            int tot_s = System.Math.Max(Restraints_Top_Length, Restraints_Bot_Length);
            // The torsion arrays use the larger of the top and bottom counts; the axial count
            // plays no part. For example, 4 top and 6 bottom restraints give 6 slots.
            this.LTBTorsion_cc = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_UF1 = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_UF2 = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_Mz_Ed = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_Mw_Ed = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_Ka = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_Kw = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_Kzw = new LorvaraDoubleEngTeeParam[tot_s];
            this.LTBTorsion_Phi = new LorvaraDoubleEngTeeParam[tot_s];
            // Each slot gets its own new instance, so callers can assign into the elements
            // directly without a null check.
            for (int ii = 0; ii < tot_s; ii++)
            {
                this.LTBTorsion_cc[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_UF1[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_UF2[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_Mz_Ed[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_Mw_Ed[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_Ka[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_Kw[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_Kzw[ii] = new LorvaraDoubleEngTeeParam();
                this.LTBTorsion_Phi[ii] = new LorvaraDoubleEngTeeParam();
            }

            // Local Buckling : Moment Shear Torsion
            this.MVTorsion_MVUF = new double[tot_s];
            // These are plain double arrays of the same tot_s length. They start zero-filled, so
            // an unevaluated segment reads as a zero factor.
            this.MVTorsion_UF = new double[tot_s];
            this.MVTorsion_Mw_Ed = new double[tot_s];
            this.MVTorsion_Mz_Ed = new double[tot_s];
            this.MVTorsion_Leff = new double[tot_s];

        }

        /// <summary>
        /// Clear All Properies which have collection
        /// </summary>
        public void Reset()
        {
            // Only these two lists are emptied. Per-section arrays, CrossSecData and scalar
            // results keep their values until InitializeArray or the checks overwrite them.
            this.WebPostBuckling.Clear();
            this.HorizontalShear.Clear();
        }

        #endregion

        #region Properties
        
        /// <summary>
        ///  array for place holder of capacity classification
        /// </summary>
        public LorvaraSecCompositeLevel[] SecCompositeLevel;

        #region Array Members

        /// <summary>
        /// Array Initialised flag
        /// </summary>
        public bool ArrayInitialized;

        /// <summary>
        /// Index
        /// </summary>
        public int Index;

        /// <summary>
        /// Index number
        /// </summary>
        [DataMember(Order=0)]
        public int LoadCombinationIndex { get; set; }
        
        /// <summary>
        /// DESIGN_STAGE: Provide Values: 1 Initial, 0. ServiceTemplary, 2. Transfer
        /// </summary>
        [DataMember(Order = 1)]
        public LorvaraDesignSituation DesignStage { get; set; }
        
        /// <summary>
        /// ULS/SLS : Provide Values : ULS/SLS
        /// </summary>
        [DataMember(Order = 2)]
        public LorvaraLimitState LimitState { get; set; }
        
        /// <summary>
        /// ConsructionStage: Provide Values : 0 PostPour/ 1 PrePour
        /// </summary>
        [DataMember(Order = 3)]
        public LorvaraCellBeamLoadingSituation LoadingSituation { get; set; }

        /// <summary>
        /// CompsoiteConstructionStage: Provide Values : True/False
        /// </summary>
        [DataMember(Order = 4)]
        public bool? CompsoiteConstructionStage { get; set; }

        /// <summary>
        /// Has Balanced Check (Note:It provides checkdata object to class has capcat/Tray Classification, It passes empty object when has no cacap and tray, )
        /// </summary>
        [DataMember(Order = 5)]
        public bool HasBalancedChecks { get; set; }

        /// <summary>
        /// Provide data to change RHSrectangle Vehaviour bucking parameter (IsTorsionApplicable=Means ISRectangularClose True)
        /// </summary>
        [DataMember(Order = 6)]
        public bool IsTorsionApplicable { get; set; }

        /// <summary>
        /// Provides Index with location, Zb, Zt , Zy, Zi, Ix etc., 
        /// </summary>
        [DataMember(Order = 5)]
        public List<LorvaraCrossSecOutput> CrossSecData { get; set; }

        /// <summary>
        /// MaxMomentSecIndex
        /// </summary>
        public int MaxMomentSecIndex;

        #endregion

        #region Height

        /// <summary>
        /// Ix
        /// </summary>
        public double[] Ix_s;

        /// <summary>
        /// Zt
        /// </summary>
        public double[] Zt_s;
        
        /// <summary>
        /// Zb
        /// </summary>
        public double[] Zb_s;

        /// <summary>
        /// Zy
        /// </summary>
        public double[] Zy_s;

        /// <summary>
        /// ye
        /// </summary>
        public double[] ye_s;

        /// <summary>
        /// hi
        /// </summary>
	    public double[] hi;

        /// <summary>
        /// Atot
        /// </summary>
        public double[] Atot;
	
        /// <summary>
        /// Iy_s
        /// </summary>
        public double[] Iy_s;

        /// <summary>
        /// rx_s
        /// </summary>
        public double[] rx_s;

        /// <summary>
        /// ry_s
        /// </summary>
        public double[] ry_s;

        /// <summary>
        /// x_torsional_index
        /// </summary>
        public double[] x_torsional_index;

        /// <summary>
        /// u_buckling_parameter
        /// </summary>
	    public double[] u_buckling_parameter;

        /// <summary>
        /// yp
        /// </summary>
        public double[] yp;

        /// <summary>
        /// sx Torsional Section Modulus (Flanges, T-ps,RHS rectangle(open), CHS (Open))
        /// </summary>
        public double[] sx;

        #endregion

        #region Section Classification
        
        /// <summary>
        /// FTc_s
        /// </summary>
        public LorvaraSectionClassification[] FTc_s;

        /// <summary>
        /// FTc_c
        /// </summary>
        public LorvaraSectionClassification[] FTc_c;

        /// <summary>
        /// FBc
        /// </summary>
        public LorvaraSectionClassification[] FBc;

        /// <summary>
        /// WC_s
        /// </summary>
        public LorvaraSectionClassification[] WC_s;

        /// <summary>
        /// WC_c
        /// </summary>
        public LorvaraSectionClassification[] WC_c;

        #endregion

        #region Location and Height related

        /// <summary>
        /// Ix_long
        /// </summary>
        public double Ix_long;

        /// <summary>
        /// Ix_short
        /// </summary>
        public double Ix_short;

        /// <summary>
        /// Ix_mean
        /// </summary>
        public double Ix_mean;

        /// <summary>
        /// Ix_ConstComLong
        /// </summary>
        public double Ix_ConstComLong;

        /// <summary>
        /// Ix_d
        /// </summary>
        public double Ix_d;

        #endregion

        #region Shear Connector

        /// <summary>
        /// pyB
        /// </summary>
        public double pyB;

        /// <summary>
        /// pyT
        /// </summary>
        public double pyT;

        /// <summary>
        /// Shear Connection (Area Ratio)
        /// </summary>
        public double ShearConnectionDegree { get; set; }

        /// <summary>
        /// Minimum Shear Connector (It's a pre-check and is not equal to the number of connectors that are used. Actual number used can be higher)
        /// </summary>
        public int MinShearConnector { get; set; }

        /// <summary>
        /// Minmum Shear Connection (Area Ratio) 
        /// </summary>
        public double MinShearConnectionDegree { get; set; }

        /// <summary>
        /// MinShearFlag
        /// </summary>
        public bool MinShearFlag;

        /// <summary>
        /// NaT
        /// </summary>
        public int NaT { get; set; }

        /// <summary>
        /// Nac
        /// </summary>
        public int Nac { get; set; }

        /// <summary>
        /// nP
        /// </summary>
        public int  nP  { get; set; }

        /// <summary>
        /// Qp
        /// </summary>
        public double[] Qp { get; set; }

        /// <summary>
        /// ShearConnectorForPartialConnection
        /// </summary>
        public int ShearConnectorForPartialConnection { get; set; }

        /// <summary>
        /// MinShear Degree Info Description
        /// </summary>
        [XmlIgnore]
        public string minShearDegreeInfo { get; set; }

        #endregion

        #region Buckling

        /// <summary>
        /// Torque O ULS
        /// </summary>
        [DataMember(Order=0)]
        public double Torque_O_ULS { get; set; }

        /// <summary>
        /// PointTorque_O_ULS
        /// </summary>
        [DataMember(Order=0)]
        public double[] PointTorque_O_ULS { get; set; }

        /// <summary>
        /// PointTorqueLoc_O_ULS
        /// </summary>
        [DataMember(Order = 0)]
        public double[] PointTorqueLoc_O_ULS { get; set; }

        /// <summary>
        /// hci
        /// </summary>
        public double hcon;

        /// <summary>
        /// hp
        /// </summary>
        public double hp;

        /// <summary>
        /// IsTopFlangeRestrained
        /// </summary>
	    public bool IsTopFlangeRestrained { get; set; }

        /// <summary>
        /// SlabBeff
        /// </summary>
	    public double SlabBeff;
        
        /// <summary>
        /// pclimit
        /// </summary>
        public double pclimit { get; set; }

        #region Beta LTB

        /// <summary>
        /// LTB_cc_a
        /// </summary>
        [DataMember(Order=0)]
        public double[] LTB_cc_a { get; set; }

        /// <summary>
        /// LTB_Smi_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Smi_a { get; set; }

        /// <summary>
        /// LTB_span_cc_a
        /// </summary>
        [DataMember(Order = 0)]
        public int[] LTB_span_cc_a { get; set; }

        /// <summary>
        /// LTB_Leffi_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Leffi_a { get; set; }

        /// <summary>
        /// LTB_Maxi_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Maxi_a { get; set; }

        /// <summary>
        /// LTB_Mbari_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Mbari_a { get; set; }

        /// <summary>
        /// LTB_Mbi_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Mbi_a { get; set; }


        /// <summary>
        /// LTB_Pmaxi_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pmaxi_a { get; set; }

        /// <summary>
        /// LTB_Pbari_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pbari_a { get; set; }

        /// <summary>
        /// LTB_Pbi_a
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pbi_a { get; set; }

        /// <summary>
        /// LTB_cc_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_cc_b { get; set; }

        /// <summary>
        /// LTB_Smi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Smi_b { get; set; }

        /// <summary>
        /// LTB_nti_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_nti_b { get; set; }

        /// <summary>
        /// LTB_span_cc_b
        /// </summary>
        [DataMember(Order = 0)]
        public int[] LTB_span_cc_b { get; set; }

        /// <summary>
        /// LTB_Leffi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Leffi_b { get; set; }

        /// <summary>
        /// LTB_Maxi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Maxi_b { get; set; }

        /// <summary>
        /// LTB_Mbari_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Mbari_b { get; set; }

        /// <summary>
        /// LTB_Mbi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Mbi_b { get; set; }

        /// <summary>
        /// LTB_lambda_mod_b
        /// </summary>
        [DataMember(Order = 0)]
        public bool[] LTB_lambda_mod_b { get; set; }
        
        /// <summary>
        /// LTB_Pmaxi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pmaxi_b { get; set; }

        /// <summary>
        /// LTB_pSmi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_pSmi_b { get; set; }

        /// <summary>
        /// LTB_Pbari_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pbari_b { get; set; }

        /// <summary>
        /// LTB_Pbi_b
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pbi_b { get; set; }

        /// <summary>
        /// LTB_cc_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_cc_t { get; set; }

        /// <summary>
        /// LTB_Smi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Smi_t { get; set; }

        /// <summary>
        /// LTB_nti_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_nti_t { get; set; }

        /// <summary>
        /// LTB_span_cc_t
        /// </summary>
        [DataMember(Order = 0)]
        public int[] LTB_span_cc_t { get; set; }

        /// <summary>
        /// LTB_Leffi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Leffi_t { get; set; }

        /// <summary>
        /// LTB_Maxi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Maxi_t { get; set; }

        /// <summary>
        /// LTB_Mbari_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Mbari_t { get; set; }

        /// <summary>
        /// LTB_Mbi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Mbi_t { get; set; }

        /// <summary>
        /// LTB_lambda_mod_t
        /// </summary>
        [DataMember(Order = 0)]
        public bool[] LTB_lambda_mod_t { get; set; }

        /// <summary>
        /// LTB_Pmaxi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pmaxi_t { get; set; }

        /// <summary>
        /// LTB_pSmi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_pSmi_t { get; set; }

        /// <summary>
        /// LTB_Pbari_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pbari_t { get; set; }

        /// <summary>
        /// LTB_Pbi_t
        /// </summary>
        [DataMember(Order = 0)]
        public double[] LTB_Pbi_t { get; set; }

        /// <summary>
        /// LTB_OverrideCalc_t
        /// </summary>
        [DataMember(Order = 0)]
        public bool[] LTB_OverrideCalc_t { get; set; }

        /// <summary>
        /// LTB_OverrideLimit_t
        /// </summary>
        [DataMember(Order = 0)]
        public double LTB_OverrideLimit_t { get; set; }

        #region LTBTorsion

        /// <summary>
        /// LTBTorsion_Mcrit
        /// </summary>
        [DataMember(Order = 0)]
        public double LTBTorsion_Mcrit { get; set; }

        /// <summary>
        /// LTBTorsion_Mw_Rd
        /// </summary>
        [DataMember(Order = 0)]
        public double LTBTorsion_Mw_Rd { get; set; }

        /// <summary>
        /// LTBTorsion_Mz_Rd
        /// </summary>
        [DataMember(Order = 0)]
        public double LTBTorsion_Mz_Rd { get; set; }

        /// <summary>
        /// LTBTorsion_Phi
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_Phi { get; set; }

        /// <summary>
        /// LTBTorsion_cc
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_cc { get; set; }

        /// <summary>
        /// LTBTorsion_UF1
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_UF1 { get; set; }

        /// <summary>
        /// LTBTorsion_UF2
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_UF2 { get; set; }

        /// <summary>
        /// LTBTorsion_Mz_Ed
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_Mz_Ed { get; set; }

        /// <summary>
        /// LTBTorsion_Mw_Ed
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_Mw_Ed { get; set; }

        /// <summary>
        /// LTBTorsion_Ka
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_Ka { get; set; }

        /// <summary>
        /// LTBTorsion_Kw
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_Kw { get; set; }

        /// <summary>
        /// LTBTorsion_Kzw
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraDoubleEngTeeParam[] LTBTorsion_Kzw { get; set; }

        #endregion

        #endregion

        #region BPT SHEAR Strength Moment Strength 

        /// <summary>
        /// MVTorsion_MVUF
        /// </summary>
        [DataMember(Order = 0)]
        public double[] MVTorsion_MVUF { get; set; }

        /// <summary>
        /// MVTorsion_UF
        /// </summary>
        [DataMember(Order = 0)]
        public double[] MVTorsion_UF { get; set; }

        /// <summary>
        /// MVTorsion_plastic
        /// </summary>
        [DataMember(Order = 0)]
        public bool MVTorsion_plastic { get; set; }

        /// <summary>
        /// MVTorsion_Mw_Ed
        /// </summary>
        [DataMember(Order = 0)]
        public double[] MVTorsion_Mw_Ed { get; set; }

        /// <summary>
        /// MVTorsion_Mz_Ed
        /// </summary>
        [DataMember(Order = 0)]
        public double[] MVTorsion_Mz_Ed { get; set; }

        /// <summary>
        /// MVTorsion_Mf_Rd
        /// </summary>
        [DataMember(Order = 0)]
        public double MVTorsion_Mf_Rd { get; set; }

        /// <summary>
        /// MVTorsion_Mz_Rd
        /// </summary>
        [DataMember(Order = 0)]
        public double MVTorsion_Mz_Rd { get; set; }

        /// <summary>
        /// MVTorsion_Leff
        /// </summary>
        [DataMember(Order = 0)]
        public double[] MVTorsion_Leff { get; set; }
        #endregion

        #endregion

        /// <summary>
        /// has vertical shear check
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasVerticalShearCheck { get; set; }

        /// <summary>
        /// Horizontal Shear Check Available Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasHorizontalShearCheck { get; set; }

        /// <summary>
        /// WebPostBuckling Check Availability Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasWebPostBucklingCheck { get; set; }

        /// <summary>
        /// MomentShearInteraction Check Availability Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasMomentShearInteractionCheck { get; set; }

        /// <summary>
        /// Vie Check Available Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasVierendeelBendingCheck { get; set; }


        /// <summary>
        /// BendTB Check Available Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasBendingTorsionCheck { get; set; }

        /// <summary>
        /// LTB Torsion Check Available Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasLTBTorsionCheck { get; set; }

        /// <summary>
        /// LTB Check Available Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasLTBCheck { get; set; }

        /// <summary>
        /// LongitudialShear Check Available Flag
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasLongitudinalSlabShearCheck { get; set; }

        /// <summary>
        /// has concrete shear check
        /// </summary>
        [DataMember(Order = 0)]
        public bool HasConcreteShearCheck { get; set; }

        /// <summary>
        /// No of Opening be covered under code requirements
        /// </summary>
        public bool ShearDegEnoguhForCompositeDesign { get; set; }

        /// <summary>
        /// MaxMomentLocation
        /// </summary>
        public double MaxMomentLocation { get; set; }

        /// <summary>
        /// IsBeamBehaveComposite
        /// </summary>
        public bool IsBeamBehaveComposite { get; set; }

        /// <summary>
        /// end reactions
        /// </summary>
        [DataMember(Order = 6)]
        public LorvaraEndReactionsOutput EndReactions { get; set; }

        /// <summary>
        /// Def(0,1,2) is Long, Mid, Short respectively
        /// </summary>
        [DataMember(Order = 6)]
        public LorvaraDefOutput Def { get; set; }

        /// <summary>
        /// SLS Defl
        /// </summary>
        [DataMember(Order = 7)]
        public LorvaraGraphicAnalysisOutput GAnalysisOutput { get; set; }

        #region Web Post Buckling data

        /// <summary>
        /// WebPostBuckling
        /// </summary>
        public double freq { get; set; }

        /// <summary>
        /// freq_UF
        /// </summary>
        public double freq_UF { get; set; }

        /// <summary>
        /// WebPostBuckling
        /// </summary>
        [DataMember(Order = 0)]
        public List<LorvaraWBPOutput> WebPostBuckling { get; set; } = new List<LorvaraWBPOutput>();

        #endregion

        #region Horizontal Shear data

        /// <summary>
        /// Horizontal Shear Check for open WEB (Note: WIP)
        /// </summary>
        [DataMember(Order = 0)]
        public List<LorvaraHorizontalShear> HorizontalShear { get; set; } = new List<LorvaraHorizontalShear>();

        #endregion

        #region Longitudial Slab Shear

        /// <summary>
        /// Slab Longitudial Shear Check
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraLongitudialShearOutput LongitudialShearOutput { get; set; } = new LorvaraLongitudialShearOutput();


        /// <summary>
        /// FENVAVIA Beam Type Slab Shear Check
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraFENVAVIALongitudialShearOutput FENVAVIALongitudialShearOutput { get; set; } = new LorvaraFENVAVIALongitudialShearOutput();

        #endregion

        #region Spacing Limit

        /// <summary>
        /// FullRestraintSpacingLimit_Data
        /// </summary>
        [DataMember(Order = 0)]
        public LorvaraFullRestraintSpacingLimitOutputBag FullRestraintSpacingLimit_Data { get; set; } = new LorvaraFullRestraintSpacingLimitOutputBag();

        #endregion

        /// <summary>
        /// minshDeg
        /// </summary>
        [XmlIgnore]
        public double minShDegreeV10;

        /// <summary>
        /// minshDeg
        /// </summary>
        [XmlIgnore]
        public double minShDegreeV101;

	    /// <summary>
	    /// This is out put for connector failure
	    /// </summary>
	    public bool failStud { get; set; }

        #endregion

        /// <summary>
        /// LorvaraCheckCollectionOutput Constructor
        /// </summary>
        public LorvaraCheckCollectionOutputBag()
        {
            // The constructor creates these members so InitializeArray can append to CrossSecData
            // and the serializer finds non-null objects. The list and output members further down
            // are created by their own property initialisers.
            this.CrossSecData = new List<LorvaraCrossSecOutput>();
            this.EndReactions = new LorvaraEndReactionsOutput();
            this.Def = new LorvaraDefOutput();
            this.GAnalysisOutput = new LorvaraGraphicAnalysisOutput();
        }
    }
}
