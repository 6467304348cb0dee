/*
 * Keeps one shared set of beam model command objects and hands them out through the static
 * Instance field. Every public field is filled by its own initializer when the private constructor
 * runs for Instance, so every caller that goes through Instance uses the same objects for the life
 * of the process. The constructor body only gives the static LorvaraCellBeamModelCommand.Templates
 * a default template manager when it is still null. C# runs instance field initializers before a
 * constructor body, so every command object here is built before that assignment. Callers pick a
 * command by field and reach it through members declared on LorvaraCellBeamModelCommand, except
 * CommandChangeBayName.
 */
using Lorvara.BeamModelCommands.ModelCommands.Restraints;
using Lorvara.BeamModelCommands.ModelCommands.BayGeneralInfo;
using Lorvara.BeamModelCommands.ModelCommands.BeamGeneralInfo;
using Lorvara.BeamModelCommands.ModelCommands.GeneralArrangement;
using Lorvara.BeamModelCommands.ModelCommands.Profile;
using Lorvara.BeamModelCommands.ModelCommands.SlabDetails;
using Lorvara.BeamModelCommands.ModelCommands.Misc;
using Lorvara.BeamModelCommands.ModelCommands.Automation;
using Lorvara.BeamModelCommands.ModelCommands.DirectLoadings;
using Lorvara.BeamModelCommands.ModelCommands.Studs;
using Lorvara.BeamModelCommands.ModelCommands.LoadCombinations;
using Lorvara.BeamModelCommands.ModelCommands.FloorRoofLoadings;

namespace Lorvara.BeamModelCommands.ModelCommands
{
    /// <summary>
    /// Command的核心管理类。
    /// 单例类。
    /// </summary>
    public class LorvaraCellBeamCommandManager
    {
        //命令列表

        public LorvaraCellBeamModelCommand CommandChangeDesignCode = new LorvaraCellBeamCommandChangeDesignCode();
        /// <summary>
        /// Like the design code field above it, this field is public and not readonly. Outside code
        /// can assign a different command object to it. Because all callers share Instance, every
        /// later reader of the field would then get the replacement, not the object created here.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeCantilever = new LorvaraCellBeamCommandChangeCantilever();
        /// <summary>
        /// Profile and geometry commands follow. Each field holds an instance of the command class
        /// of the same subject, stored through the common LorvaraCellBeamModelCommand type so
        /// callers only reach members declared on that type.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeGeometryProfile = new LorvaraCellBeamCommandChangeGeometryProfile();
        /// <summary>
        /// Instance field initializers run top to bottom in the order written, so the command
        /// objects are built in this order. If any of their constructors throws, the static
        /// Instance initializer fails with a TypeInitializationException. The class then stays
        /// unusable for the rest of the process, and every command here becomes unreachable.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeSpan = new LorvaraCellBeamCommandChangeSpan();
        public LorvaraCellBeamModelCommand CommandChangeDiameter = new LorvaraCellBeamCommandChangeDiameter();
        public LorvaraCellBeamModelCommand CommandChangeSpacing = new LorvaraCellBeamCommandChangeSpacing();
        /// <summary>
        /// Cell length, depth, location and count each get a separate object. This class keeps no
        /// link between them and makes no call on them, so any order in which they must be applied
        /// is left to the caller.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeCellLength = new LorvaraCellBeamCommandChangeCellLength();
        public LorvaraCellBeamModelCommand CommandChangeCellDepth = new LorvaraCellBeamCommandChangeCellDepth();
        public LorvaraCellBeamModelCommand CommandChangeCellLocation = new LorvaraCellBeamCommandChangeCellLocation();
        public LorvaraCellBeamModelCommand CommandChangeCellsNumber = new LorvaraCellBeamCommandChangeCellsNumber();
        public LorvaraCellBeamModelCommand CommandUniformSpacing = new LorvaraCellBeamCommandUniformSpacing();
        /// <summary>
        /// Each initializer calls new exactly once, so no two fields share an object when the
        /// manager is built. A reference comparison between two fields is therefore false unless
        /// outside code has reassigned one of them.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeRadius = new LorvaraCellBeamCommandChangeRadius();
        public LorvaraCellBeamModelCommand CommandChangeTransverseBeams = new LorvaraCellBeamCommandChangeTransverseBeams();
        /// <summary>
        /// Side 1 and side 2 use two distinct classes, not one class with a side argument. A change
        /// meant for both sides needs both fields.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeSide1Perpendicular = new LorvaraCellBeamCommandChangeSide1Perpendicular();
        public LorvaraCellBeamModelCommand CommandChangeSide2Perpendicular = new LorvaraCellBeamCommandChangeSide2Perpendicular();
        public LorvaraCellBeamModelCommand CommandChangeWebOpeningType = new LorvaraCellBeamCommandChangeWebOpeningType();
        public LorvaraCellBeamModelCommand CommandChangeTroughSpacing = new LorvaraCellBeamCommandChangeTroughSpacing();
        public LorvaraCellBeamModelCommand CommandChangeConcreteType = new LorvaraCellBeamCommandChangeConcreteType();
        /// <summary>
        /// The reset command is declared among the change commands as an ordinary field. Nothing in
        /// this class ties it to the deck change commands that follow, or runs them after it.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandResetDeck = new LorvaraCellBeamCommandResetDeck();
        public LorvaraCellBeamModelCommand CommandChangeStandardDeck = new LorvaraCellBeamCommandChangeStandardDeck();
        public LorvaraCellBeamModelCommand CommandChangeProppedDeck = new LorvaraCellBeamCommandChangeProppedDeck();
        public LorvaraCellBeamModelCommand CommandChangeDeckContinuous = new LorvaraCellBeamCommandChangeDeckContinuous();
        public LorvaraCellBeamModelCommand CommandChangeDeckIncludeAsReinf = new LorvaraCellBeamCommandChangeDeckIncludeAsReinf();
        public LorvaraCellBeamModelCommand CommandChangeEnPlugType = new LorvaraCellBeamCommandChangeEnPlugType();
        /// <summary>
        /// From here the deck is split into one object per property: country, name, thickness,
        /// strength, weight, widths, depth and stiffener. Changing several deck values takes one
        /// call per matching field.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeDeckCountry = new LorvaraCellBeamCommandChangeDeckCountry();
        public LorvaraCellBeamModelCommand CommandChangeDeckName = new LorvaraCellBeamCommandChangeDeckName();
        public LorvaraCellBeamModelCommand CommandChangeDeckThk = new LorvaraCellBeamCommandChangeDeckThk();
        public LorvaraCellBeamModelCommand CommandChangeDeckYieldingStrength = new LorvaraCellBeamCommandChangeDeckYieldingStrength();
        public LorvaraCellBeamModelCommand CommandChangeDeckWeight = new LorvaraCellBeamCommandChangeDeckWeight();
        public LorvaraCellBeamModelCommand CommandChangeDeckCrestWidth = new LorvaraCellBeamCommandChangeDeckCrestWidth();
        public LorvaraCellBeamModelCommand CommandChangeDeckTroughWidth = new LorvaraCellBeamCommandChangeDeckTroughWidth();
        public LorvaraCellBeamModelCommand CommandChangeDeckOverallDepthExcludingCrestStiffener = new LorvaraCellBeamCommandChangeDeckOverallDepthExcludingCrestStiffener();
        public LorvaraCellBeamModelCommand CommandChangeDeckCrestStiffener = new LorvaraCellBeamCommandChangeDeckCrestStiffener();
        public LorvaraCellBeamModelCommand CommandChangeSlabType = new LorvaraCellBeamCommandChangeSlabType();
        /// <summary>
        /// Fire design and fire method are separate objects with no shared state held in this
        /// class.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeFireDesign = new LorvaraCellBeamCommandChangeFireDesign();
        public LorvaraCellBeamModelCommand CommandChangeFireMethod = new LorvaraCellBeamCommandChangeFireMethod();
        public LorvaraCellBeamModelCommand CommandChangeBuildingType = new LorvaraCellBeamCommandChangeBuildingType();
        public LorvaraCellBeamModelCommand CommandChangeAltitude = new LorvaraCellBeamCommandChangeAltitude();
        public LorvaraCellBeamModelCommand CommandChangeCategoryOfLoadedArea = new LorvaraCellBeamCommandChangeCategoryOfLoadedArea();
        public LorvaraCellBeamModelCommand CommandChangeImposedAsPermanentRatio = new LorvaraCellBeamCommandChangeImposedAsPermanentRatio();
        public LorvaraCellBeamModelCommand CommandChangeCompositeHollowcorePlacementOfInsituConcrete = new LorvaraCellBeamCommandChangeCompositeHollowcorePlacementOfInsituConcrete();
        public LorvaraCellBeamModelCommand CommandChangeTransverseJointsBetweenUnitsGrouted = new LorvaraCellBeamCommandChangeTransverseJointsBetweenUnitsGrouted();
        public LorvaraCellBeamModelCommand CommandChangeImposedDeflectionLimit = new LorvaraCellBeamCommandChangeImposedDeflectionLimit();
        public LorvaraCellBeamModelCommand CommandChangePrecamber = new LorvaraCellBeamCommandChangePrecamber();
        public LorvaraCellBeamModelCommand CommandChangeImposedLoadReduction = new LorvaraCellBeamCommandChangeImposedLoadReduction();
        public LorvaraCellBeamModelCommand CommandChangeNaturalFreqLimit = new LorvaraCellBeamCommandChangeNaturalFreqLimit();
        /// <summary>
        /// The field names CommandChangeUseOld… hold classes named LorvaraCellBeamCommandUseOld…,
        /// without Change, for this and the next two fields. A search for the field name will not
        /// find the class, and a rename of one does not carry over to the other.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeUseOldVierendeelMethod = new LorvaraCellBeamCommandUseOldVierendeelMethod();
        public LorvaraCellBeamModelCommand CommandChangeUseOldLTBMethod = new LorvaraCellBeamCommandUseOldLTBMethod();
        public LorvaraCellBeamModelCommand CommandChangeUseOldDefMethod = new LorvaraCellBeamCommandUseOldDefMethod();
        /// <summary>
        /// The automated status command is a separate object from the cell automation commands
        /// further down. This class does not forward a status change to them.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeAutomatedStatus = new LorvaraCellBeamCommandChangeAutomatedStatus();
        public LorvaraCellBeamModelCommand CommandChangeSupportForcesAndMoments = new LorvaraCellBeamCommandChangeSupportForcesAndMoments();
        public LorvaraCellBeamModelCommand CommandChangeConstructionType = new LorvaraCellBeamCommandChangeConstructionType();
        /// <summary>
        /// Stud spacings, zone lengths and the number in a trough or group are three objects. The
        /// stud reset commands near the end of the list are further separate objects.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeStudSpacings = new LorvaraCellBeamCommandChangeStudSpacings();
        public LorvaraCellBeamModelCommand CommandChangeStudZoneLengths = new LorvaraCellBeamCommandChangeStudZoneLengths();
        public LorvaraCellBeamModelCommand CommandChangeStudNumberInTroughOrGroup = new LorvaraCellBeamCommandChangeStudNumberInTroughOrGroup();
        public LorvaraCellBeamModelCommand CommandChangeCompositeDesign = new LorvaraCellBeamCommandChangeCompositeDesign();
        public LorvaraCellBeamModelCommand CommandChangePlugCompoDesign = new LorvaraCellBeamCommandChangePlugCompoDesign();
        /// <summary>
        /// Wet and dry density, the two alpha values, depth, mesh area and grade each have their
        /// own object. The concrete type command declared earlier is yet another object, not a
        /// parent of these.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeConcreteWetDensity = new LorvaraCellBeamCommandChangeConcreteWetDensity();
        public LorvaraCellBeamModelCommand CommandChangeConcreteDryDensity = new LorvaraCellBeamCommandChangeConcreteDryDensity();
        public LorvaraCellBeamModelCommand CommandChangeConcreteAlphaL = new LorvaraCellBeamCommandChangeConcreteAlphaL();
        public LorvaraCellBeamModelCommand CommandChangeConcreteAlphaS = new LorvaraCellBeamCommandChangeConcreteAlphaS();
        public LorvaraCellBeamModelCommand CommandChangeConcreteDepth = new LorvaraCellBeamCommandChangeConcreteDepth();
        public LorvaraCellBeamModelCommand CommandChangeMeshArea = new LorvaraCellBeamCommandChangeMeshArea();
        public LorvaraCellBeamModelCommand CommandChangeMeshpy = new LorvaraCellBeamCommandChangeMeshpy();
        public LorvaraCellBeamModelCommand CommandChangeConcreteGrade = new LorvaraCellBeamCommandChangeConcreteGrade();
        public LorvaraCellBeamModelCommand CommandChangeSlabOpenings = new LorvaraCellBeamCommandChangeSlabOpenings();
        /// <summary>
        /// The PC unit and PC cell settings follow, one object per value. The PC mesh area at the
        /// end of this run is a different object from the slab mesh area field above.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangePCUnitWeight = new LorvaraCellBeamCommandChangePCUnitWeight();
        public LorvaraCellBeamModelCommand CommandChangePCUnitBearingLength = new LorvaraCellBeamCommandChangePCUnitBearingLength();
        public LorvaraCellBeamModelCommand CommandChangePCUnitDepth = new LorvaraCellBeamCommandChangePCUnitDepth();
        public LorvaraCellBeamModelCommand CommandChangePCUnitName = new LorvaraCellBeamCommandChangePCUnitName();
        public LorvaraCellBeamModelCommand CommandChangePCUnitManufacturer = new LorvaraCellBeamCommandChangePCUnitManufacturer();
        public LorvaraCellBeamModelCommand CommandChangePCCellBreadth = new LorvaraCellBeamCommandChangePCCellBreadth();
        public LorvaraCellBeamModelCommand CommandChangePCCellDepth = new LorvaraCellBeamCommandChangePCCellDepth();
        public LorvaraCellBeamModelCommand CommandChangePCCellPitch = new LorvaraCellBeamCommandChangePCCellPitch();
        public LorvaraCellBeamModelCommand CommandChangePCUnitBreadth = new LorvaraCellBeamCommandChangePCUnitBreadth();
        public LorvaraCellBeamModelCommand CommandChangePCCellEdgeDistance = new LorvaraCellBeamCommandChangePCCellEdgeDistance();
        public LorvaraCellBeamModelCommand CommandChangePCStandard = new LorvaraCellBeamCommandChangePCStandard();
        public LorvaraCellBeamModelCommand CommandChangePCHollowConcreteInfillWidth = new LorvaraCellBeamCommandChangePCHollowConcreteInfillWidth();
        public LorvaraCellBeamModelCommand CommandChangePCBarDia = new LorvaraCellBeamCommandChangePCBarDia();
        public LorvaraCellBeamModelCommand CommandChangePCBarCentres = new LorvaraCellBeamCommandChangePCBarCentres();
        public LorvaraCellBeamModelCommand CommandChangePCReinfYield = new LorvaraCellBeamCommandChangePCReinfYield();
        public LorvaraCellBeamModelCommand CommandChangePCReinfType = new LorvaraCellBeamCommandChangePCReinfType();
        public LorvaraCellBeamModelCommand CommandChangePCMeshArea = new LorvaraCellBeamCommandChangePCMeshArea();
        /// <summary>
        /// Automated diameter, pitch and depth each have an option command and, further down, a
        /// value command. These are separate objects, so setting an option does not set the value
        /// through this class.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeCellAutomatedDiameterOption = new LorvaraCellBeamCommandChangeCellAutomatedDiameterOption();
        public LorvaraCellBeamModelCommand CommandChangeCellAutomatedPitchOption = new LorvaraCellBeamCommandChangeCellAutomatedPitchOption();
        /// <summary>
        /// The reset command for automate options sits between the option and value commands only
        /// by declaration order. That order affects nothing but the order in which the objects are
        /// constructed.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandResetAutomateOptions = new LorvaraCellBeamCommandResetAutomateOptions();
        public LorvaraCellBeamModelCommand CommandChangeCellAutomatedDepthOption = new LorvaraCellBeamCommandChangeCellAutomatedDepthOption();
        public LorvaraCellBeamModelCommand CommandChangeCellAutomatedDiameter = new LorvaraCellBeamCommandChangeCellAutomatedDiameter();
        public LorvaraCellBeamModelCommand CommandChangeCellAutomatedPitch = new LorvaraCellBeamCommandChangeCellAutomatedPitch();
        public LorvaraCellBeamModelCommand CommandChangeCellAutomatedDepth = new LorvaraCellBeamCommandChangeCellAutomatedDepth();
        public LorvaraCellBeamModelCommand CommandChangePropped = new LorvaraCellBeamCommandChangePropped();
        /// <summary>
        /// The class name repeats CommandChange twice while the field name does not. Keep both
        /// spellings exactly as they stand: callers use the field name and this initializer uses
        /// the class name.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeDoubleTaperedDeepEnd =new LorvaraCellBeamCommandChangeCommandChangeDoubleTaperedDeepEnd();
        public LorvaraCellBeamModelCommand CommandChangeSupportOffset = new LorvaraCellBeamCommandChangeSupportOffset();
        public LorvaraCellBeamModelCommand CommandChangeAutomatedClearance = new LorvaraCellBeamCommandChangeAutomatedClearance();
        /// <summary>
        /// Adding, auto-generating and removing load combinations are three separate objects. The
        /// per-factor, name and number commands below are further objects, and this class holds
        /// none of the combination data itself.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandAddNewLoadComb = new LorvaraCellBeamCommandAddNewLoadComb();
        public LorvaraCellBeamModelCommand CommandAutoGenerateLoadCombs = new LorvaraCellBeamCommandAutoGenerateLoadCombs();
        public LorvaraCellBeamModelCommand CommandRemoveLoadComb = new LorvaraCellBeamCommandRemoveLoadComb();
        /// <summary>
        /// Here the field puts LoadComb before Change while the class puts Change first. The
        /// following load combination fields use LoadCombChange in both names.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandLoadCombChangeDeadFactor = new LorvaraCellBeamCommandChangeLoadCombDeadFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeLiveFactor = new LorvaraCellBeamCommandLoadCombChangeLiveFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeSuperDeadFactor = new LorvaraCellBeamCommandLoadCombChangeSuperDeadFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeNormalSnowFactor = new LorvaraCellBeamCommandLoadCombChangeNormalSnowFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeExceptionalSnowFactor = new LorvaraCellBeamCommandLoadCombChangeExceptionalSnowFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeWindUpFactor = new LorvaraCellBeamCommandLoadCombChangeWindUpFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeWindDownFactor = new LorvaraCellBeamCommandLoadCombChangeWindDownFactor();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeStateAndDesignSituation = new LorvaraCellBeamCommandLoadCombChangeStateAndDesignSituation();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeName = new LorvaraCellBeamCommandLoadCombChangeName();
        public LorvaraCellBeamModelCommand CommandLoadCombChangeNo = new LorvaraCellBeamCommandLoadCombChangeNo();
        /// <summary>
        /// The floor and roof load values use one object per load type, from occupancy through to
        /// screed. This class keeps no total of them.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeImposedOccupancyLoad = new LorvaraCellBeamCommandChangeImposedOccupancyLoad();
        public LorvaraCellBeamModelCommand CommandChangeImposedPartitionsLoad = new LorvaraCellBeamCommandChangeImposedPartitionsLoad();
        public LorvaraCellBeamModelCommand CommandChangeConstructionLoad = new LorvaraCellBeamCommandChangeConstructionLoad();
        public LorvaraCellBeamModelCommand CommandChangePondingEffectLoad = new LorvaraCellBeamCommandChangePondingEffectLoad();
        public LorvaraCellBeamModelCommand CommandChangeMinDeadLoad = new LorvaraCellBeamCommandChangeMinDeadLoad();
        public LorvaraCellBeamModelCommand CommandChangeWindDownLoad = new LorvaraCellBeamCommandChangeWindDownLoad();
        public LorvaraCellBeamModelCommand CommandChangeWindUpLoad = new LorvaraCellBeamCommandChangeWindUpLoad();
        public LorvaraCellBeamModelCommand CommandChangeSnowLoad = new LorvaraCellBeamCommandChangeSnowLoad();
        /// <summary>
        /// The field and the class share the spelling CeilingServiecesFinishes, and the next line
        /// shares NonStrctural. Renaming either name alone breaks the match with the other.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeCeilingServiecesFinishesLoad = new LorvaraCellBeamCommandChangeCeilingServiecesFinishesLoad();
        public LorvaraCellBeamModelCommand CommandChangeNonStrcturalScreedLoad = new LorvaraCellBeamCommandChangeNonStrcturalScreedLoad();
        public LorvaraCellBeamModelCommand CommandChangeStudType = new LorvaraCellBeamCommandChangeStudType();
        public LorvaraCellBeamModelCommand CommandChangeStudHeight = new LorvaraCellBeamCommandChangeStudHeight();
        public LorvaraCellBeamModelCommand CommandChangeStudTensileStrength = new LorvaraCellBeamCommandChangeStudTensileStrength();
        public LorvaraCellBeamModelCommand CommandChangeStudDiameter = new LorvaraCellBeamCommandChangeStudDiameter();
        public LorvaraCellBeamModelCommand CommandChangeStudHiltiType = new LorvaraCellBeamCommandChangeStudHiltiType();
        /// <summary>
        /// Changing an existing point or UDL load uses a different object from adding or removing
        /// one. The add and remove commands for each load kind are themselves separate.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeAdditionalPointLoad = new LorvaraCellBeamCommandChangeAdditionalPointLoad();
        public LorvaraCellBeamModelCommand CommandChangeAdditionalUDLLoad = new LorvaraCellBeamCommandChangeAdditionalUDLLoad();
        public LorvaraCellBeamModelCommand CommandAddNewAdditionalPointLoad = new LorvaraCellBeamCommandAddNewAdditionalPointLoad();
        public LorvaraCellBeamModelCommand CommandAddNewAdditionalUDLLoad = new LorvaraCellBeamCommandAddNewAdditionalUDLLoad();
        public LorvaraCellBeamModelCommand CommandRemoveAdditionalPointLoad = new LorvaraCellBeamCommandRemoveAdditionalPointLoad();
        public LorvaraCellBeamModelCommand CommandRemoveAdditionalUDLLoad = new LorvaraCellBeamCommandRemoveAdditionalUDLLoad();
        /// <summary>
        /// The field and the class share the spelling BayGeneralInto, so a rename must change both.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeBayGeneralInto = new LorvaraCellBeamCommandChangeBayGeneralInto();
        /// <summary>
        /// This is the only field declared with its concrete command type rather than
        /// LorvaraCellBeamModelCommand. Callers can therefore reach members specific to this class
        /// without a cast. Changing the declared type to the base type would hide those members
        /// from existing callers.
        /// </summary>
        public LorvaraCellBeamCommandChangeBayName CommandChangeBayName = new LorvaraCellBeamCommandChangeBayName();
        /// <summary>
        /// After the bay name field, the fields go back to the base command type. Members specific
        /// to these classes are reachable only through a cast.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeECAnnex = new LorvaraCellBeamCommandChangeECAnnex();
        public LorvaraCellBeamModelCommand CommandChangeRingStiffThk = new LorvaraCellBeamCommandChangeRingStiffThk();
        public LorvaraCellBeamModelCommand CommandChangeRingStiffWidth = new LorvaraCellBeamCommandChangeRingStiffWidth();
        public LorvaraCellBeamModelCommand CommandChangeUseV7TeeDepthLimit = new LorvaraCellBeamCommandChangeUseV7TeeDepthLimit();
        public LorvaraCellBeamModelCommand CommandChangeFirstWebOpeningDistanceToLeftSupport = new LorvaraCellBeamCommandChangeFirstWebOpeningDistanceToLeftSupport();
        /// <summary>
        /// Horizontal and infill stiffener settings use two distinct objects. The ring stiffener
        /// thickness and width above are further separate objects.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandSetHorizStiff = new LorvaraCellBeamCommandSetHorizStiff();
        public LorvaraCellBeamModelCommand CommandSetInfilStiff = new LorvaraCellBeamCommandSetInfilStiff();
        /// <summary>
        /// Tapered deep and shallow depths are separate objects. The double tapered deep end
        /// command declared earlier is another object again.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeTaperedDeepDepth = new LorvaraCellBeamCommandChangeTaperedDeepDepth();
        public LorvaraCellBeamModelCommand CommandChangeTaperedShallowDepth = new LorvaraCellBeamCommandChangeTaperedShallowDepth();
        public LorvaraCellBeamModelCommand CommandChangeTopAngle = new LorvaraCellBeamCommandChangeTopAngle();
        public LorvaraCellBeamModelCommand CommandChangeBotAngle = new LorvaraCellBeamCommandChangeBotAngle();
        public LorvaraCellBeamModelCommand CommandChangeCuttingType = new LorvaraCellBeamCommandChangeCuttingType();
        public LorvaraCellBeamModelCommand CommandChangeTopSecGradeType = new LorvaraCellBeamCommandChangeTopSecGradeType();
        public LorvaraCellBeamModelCommand CommandChangeBotSecGradeType = new LorvaraCellBeamCommandChangeBotSecGradeType();
        public LorvaraCellBeamModelCommand CommandChangeTaperedSecGradeType = new LorvaraCellBeamCommandChangeTaperedSecGradeType();
        /// <summary>
        /// The tapered section type and index command and the plain section type and index command
        /// two lines below are distinct classes. Picking one field does not update through the
        /// other.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandSetTaperedSecTypeAndIndex = new LorvaraCellBeamCommandSetTaperedSecTypeAndIndex();
        /// <summary>
        /// The class name carries CommandCommand while the field has Command once. Keep both
        /// spellings as they stand.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandSetNonStandardDim = new LorvaraCellBeamCommandCommandSetNonStandardDim();
        public LorvaraCellBeamModelCommand CommandSetSecTypeAndIndex = new LorvaraCellBeamCommandSetSecTypeAndIndex();
        public LorvaraCellBeamModelCommand CommandChangeBotDepth = new LorvaraCellBeamCommandChangeBotDepth();
        public LorvaraCellBeamModelCommand CommandChangeTopDepth = new LorvaraCellBeamCommandChangeTopDepth();
        public LorvaraCellBeamModelCommand CommandChangeSpacingOverDiaRatio = new LorvaraCellBeamCommandChangeSpacingOverDiaRatio();
        /// <summary>
        /// Floor side 1 and side 2 spacings are separate objects. They are also distinct from the
        /// Side1 and Side2 perpendicular commands declared earlier.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeFloorSide1Spacing = new LorvaraCellBeamCommandChangeFloorSide1Spacing();
        public LorvaraCellBeamModelCommand CommandChangeFloorSide2Spacing = new LorvaraCellBeamCommandChangeFloorSide2Spacing();
        public LorvaraCellBeamModelCommand CommandChangeEdgeElement = new LorvaraCellBeamCommandChangeEdgeElement();
        public LorvaraCellBeamModelCommand CommandSetMaxCellNo = new LorvaraCellBeamCommandSetMaxCellNo();
        /// <summary>
        /// Restraint commands: data, default spacing, automatic spacing calculation, type, K data,
        /// location and the FENVAVIA variant. Each is its own object, so updating restraints fully may
        /// take several calls made by the caller.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandSetRestraintData = new LorvaraCellBeamCommandSetRestraintData();
        /// <summary>
        /// The default spacing and the automatic spacing calculation are separate objects. Calling
        /// one through this class does not call the other.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandChangeRestraintDefaultSpacing = new LorvaraCellBeamCommandChangeRestraintDefaultSpacing();
        public LorvaraCellBeamModelCommand CommandCalculateAutoRestraintsSpacing = new LorvaraCellBeamCommandCalculateAutoRestraintsSpacing();
        public LorvaraCellBeamModelCommand CommandChangeRestraintType = new LorvaraCellBeamCommandChangeRestraintType();
        public LorvaraCellBeamModelCommand CommandUpdateRestraintKData = new LorvaraCellBeamCommandUpdateRestraintKData();
        public LorvaraCellBeamModelCommand CommandFENVAVIARestraintData = new LorvaraCellBeamCommandFENVAVIARestraintData();
        public LorvaraCellBeamModelCommand CommandUpdateRestraintLocationData = new LorvaraCellBeamCommandUpdateRestraintLocationData();
        /// <summary>
        /// Restoring backup data is declared after the restraint group described above, but it is
        /// an ordinary field like the rest. Its position does not tie it to the restraint commands.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandRestoreBackupData = new LorvaraCellBeamCommandRestoreBackupData();
        /// <summary>
        /// Resetting only the stud zones and resetting stud spacings are two objects. They are also
        /// distinct from the stud spacing and zone length change commands declared earlier.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandResetStudZoneOnly = new LorvaraCellBeamCommandResetStudZoneOnly();
        public LorvaraCellBeamModelCommand CommandResetStudSpacing = new LorvaraCellBeamCommandResetStudSpacing();
        public LorvaraCellBeamModelCommand CommandChangeDeckVoidsFilled = new LorvaraCellBeamCommandChangeDeckVoidsFilled();
        /// <summary>
        /// Revising automate options is a separate object from resetting them. The two share no
        /// state held in this class.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandReviseAutomateOptions = new LorvaraCellBeamCommandReviseAutomateOptions();
        public LorvaraCellBeamModelCommand CommandInitializeTopBottomRestraints = new LorvaraCellBeamCommandInitializeTopBottomRestraints();
        /// <summary>
        /// This is the last command field. The class keeps no list, map or registration of its
        /// commands, so a new command needs only another field with an initializer here to exist on
        /// Instance. Callers then reach it by that field name.
        /// </summary>
        public LorvaraCellBeamModelCommand CommandSetTopFlangeAutoProvision = new LorvaraCellBeamCommandSetTopFlangeAutoProvision();

        #region Singleton

        /// <summary>
        /// 私有构造函数
        /// </summary>
        private LorvaraCellBeamCommandManager() { LorvaraCellBeamModelCommand.Templates ??= new BeamConfigurations.LorvaraCellBeamDefaultTemplateManager(); }


        /// <summary>
        /// 外部接口的实例
        /// </summary>
        public static LorvaraCellBeamCommandManager Instance = new LorvaraCellBeamCommandManager();

        #endregion
    }
}
