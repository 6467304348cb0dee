/*
 * Holds documentation values in fields that have no type of their own. Documentation has a few
 * top-level items, its nested CrossSection and Beam classes hold values for each section and each
 * beam, and References has one slot per clause region plus reference text strings. Every value
 * field is declared as object, so any number, string or enum can be stored there, and readers must
 * cast to the type the writer used. All constructors are empty, so every field starts null until a
 * caller fills it. Nothing here computes, checks or links values between the classes.
 */
using System;
using System.Xml.Serialization;
using Lorvara.Core.Base;
using Lorvara.Core.Utility;

namespace Lorvara.CellbeamDoc
{
  /// <summary>
  /// CrossSection and Beam are nested types, not members, so creating a Documentation creates no
  /// CrossSection or Beam instance.
  /// </summary>
  public class Documentation
  {
    #region Class members

    /// <summary>
    /// Because these fields are typed object, a null cannot be told apart from a value that was
    /// never set, so consumers should treat null as missing rather than as zero or false.
    /// </summary>
    public object DesignSituation;
    public object UsageMode;
    public object GeneratedBy3Party;
    public object DesignCode;
    public object ECAnnexType;
    public object FireStage;
    public object Ix_long;
    /// <summary>
    /// Ix_long, Ix_short, Ix_mean and Ix_d share a stem but are separate slots. Nothing keeps them
    /// in step with each other or with the section-level Ix_s.
    /// </summary>
    public object Ix_short;
    public object Ix_mean;
    public object Ix_d;
    public object MaxMomentSecIndex;

    #endregion

    #region Constructors

    /// <summary>
    /// Leaves every field null, so there are no defaults to rely on.
    /// </summary>
    public Documentation()
    { 
    }

    #endregion

    /// <summary>
    /// Many fields come in Top/Bot pairs, such as TopSecPy and BotSecPy, twt and twb, or TopSecEm
    /// and BotSecEm. A change to how one side is written usually needs the same change on its
    /// mirror.
    /// </summary>
    public class CrossSection
    {
      #region Class members

      /// <summary>
      /// The Py and Em suffixes repeat for each part (Sec, WebPostSec, SecFlange, SecWeb,
      /// InfilStiff, RingStiff, Horiz). Each is a separate slot, and filling one does not fill the
      /// others.
      /// </summary>
      public object TopSecPy;
      public object TopWebPostSecPy;
      public object twt;
      public object BotSecPy;
      public object BotWebPostSecPy;
      public object twb;
      public object TopWebPostSecEm;
      public object BotWebPostSecEm;
      public object Xi;
      public object Xi_P;
      public object CellDepth;
      /// <summary>
      /// HasOpening, HasInfilStiff, HasRingStiff and HasHorizStiff are flags typed object. Nothing
      /// here makes the matching stiffener slots filled when a flag is set, or null when it is not,
      /// so read those slots only after checking the flag.
      /// </summary>
      public object HasOpening;
      public object HasInfilStiff;
      public object InfilType;
      public object HasRingStiff;
      public object WebOpeningType;
      public object TopSecEpsilon;
      public object tft;
      public object bt;
      public object BotSecEpsilon;
      public object bb;
      public object tfb;
      public object rrb;
      public object rrt;
      public object lw;
      public object TopSecFlangePy;
      public object TopSecWebPy;
      public object TopSecFlangeEm;
      public object ht;
      public object h;
      public object hb;
      public object TopSecWebEm;
      public object SecEpsilon;
      public object Secpy;
      public object InfilStifEm;
      public object BotSecFlangeEm;
      public object BotSecFlangePy;
      public object BotSecWebEm;
      public object BotSecWebPy;
      public object InfilStiffPy;
      public object InfilStiffThk;
      public object ProfileLargestDepth;
      public object BotDepthAtDeepestSection;
      public object TopDepthAtDeepestSection;
      public object TopSecNetDepth;
      public object TopInfilStiffDepth;
      public object BotSecNetDepth;
      public object BotInfilStiffDepth;
      public object SteelWebClass;
      public object CompositeWebClass;
      public object SteelTopFlangeClass;
      public object SteelBotFlangeClass;
      public object Mi_O_ULS;
      public object Mi_M_ULS;
      public object Torque;
      public object Mcr;
      public object RingStiffPy;
      public object RingStifEm;
      public object RingStiffThk;
      public object InfilStiffEpsilon;
      public object LimitState;
      public object SlabDepth;
      public object VRc;
      public object V_enc_std;
      public object Vti;
      public object Vbi;
      public object Ppt;
      public object Ppb;
      public object Vtmin;
      public object Vtmax;
      public object VVi;
      public object Vt_h0;
      public object twt_rd;
      public object twb_rd;
      public object RingStiffWidth;
      public object RingStiffEpsilon;
      public object HasHorizStiff;
      public object TopHorizAppliedSides;
      public object EffectiveTopHorizThk;
      public object EffectiveTopHorizWidth;
      public object HorizTopPy;
      public object TopHorizEm;
      public object TopHorizEpsilon;
      public object BotHorizAppliedSides;
      public object EffectiveBotHorizThk;
      public object EffectiveBotHorizWidth;
      public object BotHorizPy;
      public object BotHorizEm;
      public object BotHorizEpsilon;
      public object CompositeTopFlangeClass;
      public object CompositeDesign;
      public object CompsiteActionType;
      /// <summary>
      /// Local_Vi/Local_Pi and Global_Vi/Global_Pi form two parallel pairs. A consumer comparing
      /// local with global values must read a matching pair and not mix Local with Global.
      /// </summary>
      public object Local_Vi;
      public object Local_Pi;
      public object SecIndex;
      public object SlabBeff;
      public object SlabCubeStrength;
      public object SlabCylinderStrength;
      public object hp;
      public object Na;
      public object Rq;
      public object TopSecEm;
      public object SecEm;
      public object AngleTheta;
      public object AngleThetaT;
      public object AngleThetaB;
      public object BotSecEm;
      public object BotHorizStiffWidth;
      public object TopHorizStiffWidth;
      public object HorizStiffGrade;
      public object TopHorizStiffThk;
      public object BotHorizStiffThk;
      public object Rcx;
      public object Xc;
      public object xeb;
      public object xet;
      /// <summary>
      /// There are four property slots: the two halves and the whole section in elastic form, and
      /// the whole section in plastic form. What each one holds is set by whoever fills it.
      /// </summary>
      public object BotElasticPro;
      public object TopElasticPro;
      public object FullElasticPro;
      public object FullPlasticPro;
      /// <summary>
      /// The axial force for each tee is split into a part from axial force and a part from
      /// bending. No slot here stores their sum, so a reader who needs the total must add the two.
      /// </summary>
      public object TopSecAxialForceFromAxialForce;
      public object TopSecAxialForceFromBending;
      public object BotSecAxialForceFromAxialForce;
      public object BotSecAxialForceFromBending;
      public object SecCompositeLevel;
      public object SecEccentricity;
      /// <summary>
      /// Effective and gross tee areas are separate slots on each side, so filling one leaves the
      /// other null.
      /// </summary>
      public object TopEffectiveATee;
      public object TopFlangeEffectiveArea;
      public object TopRootArea;
      public object TopWebEffectiveArea;
      public object BotEffectiveATee;
      public object BotFlangeEffectiveArea;
      public object BotRootArea;
      public object BotWebEffectiveArea;
      public object TopGrossATee;
      public object BotGrossATee;
      public object Global_Vi;
      public object Global_Pi;
      public object TopSecWebVerticalShearRes;
      public object BotSecWebVerticalShearRes;
      public object PlugCompoPlasticMomCap;
      public object BucklingParameter;
      public object Ix_s;
      public object Zt_s;
      public object Zb_s;
      public object Zy_s;
      public object ye_s;
      public object ye_c;
      public object Ix_cracked;
      public object Atot;
      public object Iy_s;
      public object rx_s;
      public object ry_s;
      public object x_torsional_index;
      public object yp;
      public object sx;
      public object ZconCracked;
      #endregion

      #region Constructors

      /// <summary>
      /// Empty, like the outer constructor, so all section slots start null.
      /// </summary>
      public CrossSection()
      { 
      }

      #endregion
    }//CrossSection

    /// <summary>
    /// Holds values for each beam: layout, slab, decking, studs, concrete, support reactions and
    /// deflections.
    /// </summary>
    public class Beam
    {
      #region Class members

      public object Span;
      public object StudZoneNumber;
      public object StudNumberInZone;
      /// <summary>
      /// The stud and zone arrays are null until assigned. Nothing in this class ties their lengths
      /// to StudZoneNumber or to each other, so writers and readers must agree on one way of
      /// indexing them.
      /// </summary>
      public object[] StudCapacity;
      public object[] StudDistanceToZoneEnd;
      public object[] StudSpacing;
      public object[] StudNumberPerTroughOrGroup;
      public object CellSpacing;
      public object FloorSide1Spacing;
      public object FloorSide2Spacing;
      public object Dc;
      public object MaxMomentLocation;
      public object SlabType;
      public object PrecastBearingLength;
      public object PrecastConcreteInfillWidth;
      public object PrecastHollowUnitWidth;
      public object DPside1;
      public object DPside2;
      public object EdgeElement;
      public object ProppedBeam;
      public object DeckCrestWidth;
      public object DeckSheetThk;
      public object DeckPy;
      public object DeckOverallDepthIncludingCrestStiffener;
      public object DeckOverallDepthExcludingCrestStiffener;
      public object DeckTroughSpacing;
      public object DeckTroughWidth;
      public object[] ZoneLength;
      /// <summary>
      /// A smeared total and a plain total stud count are kept in separate slots and may hold
      /// different values.
      /// </summary>
      public object StudTotalNumberSmeared;
      public object StudTotalNumber;
      public object nP;
      public object Nac;
      public object Na;
      public object ShearConnectionDegree;
      public object ShearDegEnoughForCompositeDesign;
      public object ConcreteCubeStrength;
      public object ConcreteShortMeanSecantModulus;
      public object ConcreteCylinderStrength;
      public object SlabConcreteType;
      public object ConcreteDryDensity;
      public object StudUltimateTensileStrength;
      public object MaxStudUltimateTensileStrength;
      public object StudDia;
      public object StudHeight;
      public object StudType;
      public object HiltiType;
      public object MeshArea;
      public object Cantilever;
      public object VsupMin;
      public object MinEffectsFlag;
      public object ThetaTF;
      /// <summary>
      /// Reactions come in two parallel sets of five load types (dead, live, sdead, snow, wind):
      /// one plain and one with the M_ prefix. Adding a load type means adding a slot to both sets.
      /// </summary>
      public object Reaction_dead;
      public object Reaction_live;
      public object Reaction_sdead;
      public object Reaction_snow;
      public object Reaction_wind;
      public object Reaction_M_dead;
      public object Reaction_M_live;
      public object Reaction_M_sdead;
      public object Reaction_M_snow;
      public object Reaction_M_wind;
      // Deflection variables
      public object deltaPB;
      /// <summary>
      /// Deflection slots share stems with the suffixes h, _O and _P, but not every stem has every
      /// suffix. For example, deltaW and deltaS have no _P, and deltaCom has no h, so code that
      /// loops over suffixes must skip the missing ones.
      /// </summary>
      public object deltaPBh;
      public object deltaPB_O;
      public object deltaPB_P;
      public object deltaP;
      public object deltaP_O;
      public object deltaP_P;
      public object deltaI;
      public object deltaIh;
      public object deltaI_O;
      public object deltaI_P;
      public object deltaW;
      public object deltaW_O;
      public object deltaWh;
      public object deltaD;
      public object deltaDh;
      public object deltaCom;
      public object deltaCom_O;
      public object deltaCom_P;
      public object deltaD_O;
      public object deltaD_P;
      public object deltaS;
      public object deltaSh;
      public object deltaS_O;
      public object deltaWD;
      public object deltaWDh;
      public object deltaWD_O;
      public object delta;
      public object deltah;
      public object delta_O;
      public object delta_P;
      public object delta_d;
      public object def_chk_total;
      public object EnPlugType;

      #endregion

      #region Constructors

      /// <summary>
      /// Empty, so all beam slots, including the arrays, start null.
      /// </summary>
      public Beam()
      { 
      }

      #endregion
    }//Beam
  }

  /// <summary>
  /// Holds one object slot per design clause, grouped in regions by clause, plus string slots for
  /// reference texts. The class declares no constructor, so every slot starts null.
  /// </summary>
  public class References
  {
    #region '8.2 - Establishing Class of Cross Sections for Bending (Class 1, 2, 3 or 4)'
    /// <summary>
    /// Each field name ends with the clause number of its region; for example, ClassWebTee_8_2_2
    /// sits under 8.2. A new slot should follow the same suffix pattern so it can be matched to its
    /// region.
    /// </summary>
    public object ClassWebTee_8_2_2;
    public object ClassFullWeb_8_2_3;
    #endregion

    #region '8.3 Simple Beam – Uniformly Loaded'

    public object ShearConnResClause_8_3_1;
    public object InfluenceDeckShape_8_3_2;
    public object EffectiveConWidth_8_3_3;
    public object DegreeShearConn_8_3_4;

    #endregion

    #region '8.4 - Vertical and Longitudinal Shear Forces'

    public object DepthElasticNeutral_8_4_1;
    public object TeeAxialForces_8_4_2;
    public object TotalTeeAxialForces_8_4_3;
    public object VerticalShearForces_8_4_4;
    public object LongitudinalWebPostShearForces_8_4_5;
    public object LongitudinalConShearForces_8_4_6;
    public object ShearRedistributionForces_8_4_7;

    #endregion

    #region '8.5 - Shear Connection Resistance'

    public object ShearConResistance_8_5;

    #endregion

    #region '8.6 - Vertical Shear'

    public object VerticalShearResistance_8_6_1;
    public object VerticalShearCheck_8_6_2;

    #endregion

    #region '8.7 - Axial Resistance'
    //8.7.1 Definition	
    public object AxialResisFullWeb_8_7_2;
    public object HighShear_8_7_3;
    public object MVatSupports_8_7_4;
    public object MVUF_8_7_5;
    #endregion

    #region '8.8 - Local Shear Capacity'

    public object VB_8_8_1;
    public object VB_8_8_2;

    #endregion

    #region '8.9 - Global shear capacity of web posts'

    public object WPBending_8_9_1;
    public object WPShear_8_9_2;

    #endregion

    #region '8.10 - Transverse reinforcement of the concrete slab'

    public object TransverseReinf_8_10;

    #endregion

    #region '8.11 - Lateral Torsional Buckling'

    public object LTB_8_11;

    #endregion

    #region 12.3 - Axial resistance under low shear
    /// <summary>
    /// Two regions are both labelled 12.3, and only the field suffixes (12_3_2 and 12_3_4) tell
    /// them apart.
    /// </summary>
    public object AxialFenvaViaTeeForcess_12_3_2;
    #endregion

    #region 12.3 - Axial resistance under moderate shear

    public object FENVAVIATeeVerticalShear_12_3_4;
    #endregion

    #region 12.9 - Longitudinal shear in slab

    public object FENVAVIALongitudinalShearSlab_12_9;
    #endregion

    #region '12.11 - Lateral torsional buckling'

    public object USFBLTTorsion_12_11;

    #endregion

    #region Appendix A

    #region A.2 Imposed floor loads according to Eurocode 1 - Actions on structures (BS 6399-1
    public object ReductionImposedLoad_A_2_2;
    #endregion
    #endregion

    #region Resource strings

    /// <summary>
    /// Unlike the clause slots, these are typed string, so no cast is needed. Each holds a named
    /// reference text and is null until assigned.
    /// </summary>
    public string Ref_HorizStiffEffectiveDim;
    public string Ref_EngineeringModelDocumentation;
    public string Ref_EffectiveWidthofSlab;
    public string Ref_OpeningsInSlabs;
    public string Ref_FireEngineeringModel;
    public string Ref_ConcreteShearCapacity;
    public string Ref_SectionClassification;
    public string Ref_StabilityOfWebPost;
    public string Ref_HorizontalShearResistance;
    public string Ref_LateralTorsionalBucklingAccordingToBS5950;
    public string Ref_InfluenceOfAsymmetryOfOpenings;
    public string Ref_ElongatedVierendeel;
    public string Ref_Stress;
    public string Ref_Deflection;
    public string Ref_NaturalFrequency;
    public string Ref_Concrete;
    public string Ref_AdditionalDeflectionDueToPartialShearConnection;
    #endregion
  }//References
}//namespace
