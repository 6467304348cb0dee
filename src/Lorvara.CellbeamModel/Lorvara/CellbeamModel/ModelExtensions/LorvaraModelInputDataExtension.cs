/*
 * Answers questions about a single-beam model from its stored inputs: how the beam and slab are
 * classified, which design options and checks apply, geometry read through the profile controller,
 * derived loads and areas, and which report parts to print. Several rules come in pairs: an
 * extension method gathers values from the model, and a static method applies the rule to those
 * plain arguments. GetCompositeActionType is central. It tries full composite first, then plug
 * composite, and the propping, construction-stage and torsion rules all evaluate it. Many methods
 * cast GeometryProfile to the single segment controller and read SlabDetails without a null check,
 * so both must be set before they are called. GetAutoInfillsOpenings changes the profile by
 * marking web openings as filled, and the report methods let shared settings override the model's
 * own.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Engineering.Eurocode;
using Lorvara.Engineering;
using Lorvara.ProductDataResources;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CommonData.Output;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;
using Lorvara.Core.Utility;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Lorvara.CellbeamModel.ModelExtensions
{
    /// <summary>
    /// Contains extension methods for LorvaraModelInputData
    /// </summary>
    public static class LorvaraModelInputDataExtension
    {
        #region Accesors
        /// <summary>
        /// The returned height is measured up from the underside of the beam. Only cell, plate and
        /// FENVAVIA beams are handled; any other beam type reaches the NotSupportedException rather
        /// than a default value.
        /// </summary>
        public static double GetTorsionLoadApplicationPointFromBottomFlange(this LorvaraSingleBeamModel model)
        {
            // The torque acts at the top of a cell or plate beam. On a FENVAVIA beam it acts at the
            // top of the bottom flange, where the slab bears.
            if (model.IsCellOrPlate())
            {
                return model.GetBeamDepth();
            }
            if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
            {
                return model.GetBotSecFlangeThk();
            }
            throw new NotSupportedException();
        }
        /// <summary>
        /// Delegates to the source-based overload, so whether torque may be added depends only on
        /// where the load comes from, not on its value or position.
        /// </summary>
        public static bool CanAddTorqueLoad(this LorvaraSingleBeamModel model, ILorvaraLoadBase load)
        {
            return model.CanAddTorqueLoad(load.LoadSource);
        }
        /// <summary>
        /// Torque is refused for superimposed dead and live sources only when a slab is present;
        /// with no slab every source is accepted.
        /// </summary>
        public static bool CanAddTorqueLoad(this LorvaraSingleBeamModel model, LorvaraLoadSource loadSource)
        {
            // IsNoSlab reads SlabDetails.SlabType directly, so slab details must be set before
            // this check runs.
            if (!model.IsNoSlab())
            {
                // IsEqualOrSubTypeOf also matches sources derived from these two, so child
                // categories of live or superimposed dead load are refused as well. Example: a
                // live load on a model with a deck slab gives false; the same load on a model with
                // no slab gives true.
                if (loadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.SuperImposedDead) ||
                    loadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.Live))
                {
                    return false;
                }
            }
            return true;
        }
        /// <summary>
        /// Returns true if typeof(model) is LorvaraSingleBeamModelType.Cell or  LorvaraSingleBeamModelType.Plate
        /// </summary>
        public static bool IsCellOrPlate(this LorvaraSingleBeamModel model)
        {
            return model.ModelBeamType.IsCellOrPlate();
        }
        public static bool IsCellOrPlate(this LorvaraCellBeamSingleBeamModelType beamModelType)
        {
            return beamModelType == LorvaraCellBeamSingleBeamModelType.Cell || beamModelType == LorvaraCellBeamSingleBeamModelType.Plate;
        }
        /// <summary>
        /// Returns true if typeof(model) is LorvaraSingleBeamModelType.Plate
        /// </summary>
        public static bool IsPlateBeam(this LorvaraSingleBeamModel model)
        {
            // Unlike IsCellBeam and IsFENVAVIA, this tolerates a null model and returns false for
            // it.
            return model != null && model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.Plate;
        }
        /// <summary>
        /// Returns true if typeof(model) is LorvaraSingleBeamModelType.Cell
        /// </summary>
        public static bool IsCellBeam(this LorvaraSingleBeamModel model)
        {
            return model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.Cell;
        }
        /// <summary>
        /// Returns true if typeof(model) is LorvaraSingleBeamModelType.FENVAVIA
        /// </summary>
        public static bool IsFENVAVIA(this LorvaraSingleBeamModel model)
        {
            return model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA;
        }
        /// <summary>
        /// Returns true if torsional effects must be considered for construction stage checks
        /// </summary>
        public static bool IsTorsionApplicableForConstructionBalancedLoading(this LorvaraSingleBeamModel model)
        {
            // Construction-stage torsion for balanced loading needs two things: the torsion rules
            // evaluated with isConstructionStage true must pass, and a non-zero torque load must
            // be applied directly to the beam. A perpendicular floor alone is not enough here.
            return IsTorsionApplicableForConstructionBalancedLoading(model.IsTorsionApplicable(true), model.HasTorqueDirectLoad());
        }
        /// <summary>
        /// Returns true if torsional effects must be considered
        /// </summary>
        public static bool IsTorsionApplicable(this LorvaraSingleBeamModel model, bool isConstructionStage)
        {
            // Gathers every input of the static rule from the model. Evaluating
            // GetCompositeActionType here runs the full composite and plug composite feasibility
            // checks. The top flange counts as restrained only when its restraint is
            // FullRestraint.
            return IsTorsionApplicable(model.ModelBeamType, model.GetSlabType(), model.GetCompositeActionType(), model.HasSide1SecBeams(), model.HasSide2SecBeams(), model.Side1Perpendicular, model.Side2Perpendicular, model.UseBeamAsPropped(), model.HasTorqueDirectLoad(), model.GetRestraint().TopType == LorvaraBeamRestraintType.FullRestraint, isConstructionStage, model.IsEdge());
        }
        /// <summary>
        /// Returns true if a non-zero torque load is applied directly to the beam
        /// </summary>
        public static bool HasTorqueDirectLoad(this LorvaraSingleBeamModel model)
        {
            // The two true arguments are passed on unchanged. A null result is treated as having
            // no loads, so the method then returns false.
            var appliedLoads = model.CellBeam.GetAppliedLoads(true, true);
            if (appliedLoads != null)
            {
                foreach (var item in appliedLoads)
                {
                    // Loads that are zero in value do not count.
                    if (item.LoadType == LorvaraLoadType.Torque &&
                        !item.IsZero())
                    {
                        return true;
                    }
                }
            }
            return false;
        }
        public static bool HasBalancedConstructionStageChecks(this LorvaraSingleBeamModel model)
        {
            // The raw CompositeDesign flag and the resolved action type are passed separately,
            // because the static rule reads the flag for cell and plate beams and the resolved
            // type for FENVAVIA beams.
            return HasBalancedConstructionStageChecks(model.ModelBeamType,
                                                      model.CellBeam.CompositeDesign,
                                                      model.GetCompositeActionType(),
                                                      model.UseBeamAsPropped());
        }
        public static bool HasConstructionStageChecks(this LorvaraSingleBeamModel model)
        {
            // Construction-stage checks exist when balanced-loading checks apply, or when torsion
            // applies with isConstructionStage true. Either one is enough.
            return HasConstructionStageChecks(model.HasBalancedConstructionStageChecks(), model.IsTorsionApplicable(true));
        }
        /// <summary>
        /// Returns true if precast/hollowcore precamber fitting option is available otherwise false
        /// If the mentioned model return false then this will be not available at gettting and setting precamber fitting
        /// </summary>
        public static bool IsEnPlugTypeAvailable(this LorvaraSingleBeamModel model)
        {
            // Cell and plate beams never offer this option, whatever slab they carry.
            if (model.IsCellOrPlate())
            {
                return false;
            }
            if (model.IsPrecastSlab())
            {
                // Slab details that are not concrete give 0 for both depths. A precast slab then
                // fails the 50 mm topping test below.
                double depth = model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).Depth : 0.0;
                double overall_depth = model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).OverAllDepth : 0.0;

                // For precast slabs the option needs at least 50 mm of topping. The FENVAVIA height
                // above the bottom flange may exceed the overall slab depth by at most 1 mm.
                if (model.GetFENVAVIABeamDepthX() > overall_depth + 1 ||
                    depth < 50)
                {
                    return false;
                }
                // Reached with, for example, a height above the bottom flange of 251, an overall
                // depth of 250 and a topping of 60: 251 is not above 251, and 60 is not below 50.
                return true;
            }
            else if (model.SlabDetails != null &&
                     model.SlabDetails is LorvaraConcreteSlabBase)
            {
                // Any concrete slab other than precast or hollowcore, such as deck or solid,
                // allows the option on a non-cell beam. Null or non-concrete slab details fall
                // through to false.
                return true;
            }
            return false;
        }
        public static bool IsSlabOpeningPossible(this LorvaraSingleBeamModel model)
        {
            // GetSlabType gives (LorvaraSlabType)(-1) when there are no slab details, which never
            // equals Deck or Solid, so the result is then false.
            return IsSlabOpeningPossible(model.ModelBeamType, model.GetSlabType());
        }
        /// <summary>
        /// Returns true if a composite hollowcore beam with placement of insfitu concrete
        /// </summary>
        public static bool IsCompositeHollowcoreForPlacementOfInsituConcreteApplicable(this LorvaraSingleBeamModel model)
        {
            // The in-situ concrete depth is 0 for non-concrete slab details, and the static rule
            // needs it to be above 0.
            double conDephth = model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).Depth : 0.0;
            return IsCompositeHollowcoreForPlacementOfInsituConcreteApplicable(model.ModelBeamType,
                                                                               model.IsCompositeDesign(),
                                                                               model.ConstructionType,
                                                                               model.IsBothSidesPerpendicular(),
                                                                               model.GetSlabType(),
                                                                               conDephth);
        }
        /// <summary>
        /// Returns true if a double tee pci design with transverse joints between unit groute concrete
        /// </summary>
        public static bool IsTransverseJointsBetweenUnitsGroutedApplicable(this LorvaraSingleBeamModel model)
        {
            // Uses the same inputs as the hollowcore rule but without concrete depth. The static
            // rule requires a precast slab and not both sides perpendicular, while the hollowcore
            // rule requires a hollowcore slab and both sides perpendicular, so the two options
            // never apply to the same model.
            return IsTransverseJointsBetweenUnitsGroutedApplicable(model.ModelBeamType,
                                                                   model.IsCompositeDesign(),
                                                                   model.ConstructionType,
                                                                   model.IsBothSidesPerpendicular(),
                                                                   model.GetSlabType());
        }
        public static bool IsCompositeConstruction(this LorvaraSingleBeamModel model)
        {
            // Reads the stored CompositeDesign flag only. Unlike IsCompositeDesign, it does not
            // check whether composite action is actually possible.
            return model.CellBeam.CompositeDesign;
        }
        public static bool IsCompositeDesignPossible(this LorvaraSingleBeamModel model)
        {
            // Cell and plate beams are refused in three cases: a hollowcore slab without both
            // sides perpendicular, a precast or hollowcore slab on an edge beam, and a precast
            // unit deeper than 250. Example: a 260 deep unit on an internal beam gives false.
            if (model.IsCellOrPlate())
            {
                if (model.GetSlabType() == LorvaraSlabType.HollowCore && !model.IsBothSidesPerpendicular())
                {
                    return false;
                }
                if (model.GetSlabType() == LorvaraSlabType.Precast ||
                    model.GetSlabType() == LorvaraSlabType.HollowCore)
                {
                    if (model.IsEdge())
                    {
                        return false;
                    }
                }
                // IsPrecastSlab is true for both Precast and HollowCore, so the 250 unit-depth
                // limit applies to hollowcore units too.
                if (model.IsPrecastSlab() &&
                    model.GetPcuSlab().UnitDepth > 250)
                {
                    return false;
                }
                return true;
            }
            else if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
            {
                // For a FENVAVIA beam, clear is the height above the bottom flange. Composite action
                // needs studs, a slab, a precast unit or deck no deeper than clear, and at least
                // 110 mm of concrete overall above that height. For example, clear 300 needs an
                // overall depth of at least 410.
                double clear = model.GetLeftDepth() - model.GetBotSecFlangeThk();
                // The unit depth stays 0 for solid slabs, so for them only the clear-height and
                // overall-depth tests decide.
                double unitDepth = 0.0;

                // SlabDetails is read without a null check, so FENVAVIA models must have slab
                // details before composite feasibility is asked.
                LorvaraSlabType slabType = model.SlabDetails.SlabType;

                double concreteOverallDepth = model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).OverAllDepth : 0;

                if (model.IsPrecastSlab())
                {
                    unitDepth = ((LorvaraPUConcreteSlab)model.SlabDetails).UnitDepth;
                }
                else if (slabType == LorvaraSlabType.Deck)
                {
                    // For a deck, the depth compared with the clear height excludes the crest
                    // stiffener.
                    unitDepth = ((LorvaraConcreteDeckingSlab)model.SlabDetails).Deck.OverallDepthExcludingCrestStiffener;
                }

                // Example: with studs, a clear height of 300, a deck of 80 and an overall depth of
                // 400, the result is false because 400 is below 300 + 110 = 410. An overall depth
                // of 410 would give true.
                if (model.CellBeam.Studded &&
                    clear >= unitDepth &&
                    concreteOverallDepth >= clear + 110 &&
                    model.SlabDetails.SlabType != LorvaraSlabType.NoSlab)
                {
                    return true;
                }
                return false;
            }
            // Beam types other than cell, plate and FENVAVIA throw rather than answer.
            throw new NotSupportedException();
        }
        public static bool IsPlugCompoActionPossible(this LorvaraSingleBeamModel model)
        {
            // The tee flag passed is true if either the top or the bottom tee check passes. The
            // static rule refuses plug action in that case.
            return IsPlugCompoActionPossible(model.ModelBeamType,
                                             model.SlabDetails.SlabType,
                                             model.CellBeam.Cantilever,
                                             model.EndForcesOrMomentsExist(),
                                             model.IsBothSidesParallel(),
                                             model.IsOverallDepthAcceptableForPlugComp(),
                                             model.IsPCInsituDepthAcceptableForPlugComp(),
                                             model.IsTeeSolidFlag(true) || model.IsTeeSolidFlag(false),
                                             model.IsOpeningPlug());
        }
        public static bool IsCompositeDesign(this LorvaraSingleBeamModel model)
        {
            // True only when the resolved type is full composite; plug composite counts as false
            // here.
            if (model.GetCompositeActionType() == LorvaraCompsiteActionType.Composite)
            {
                return true;
            }
            return false;
        }
        public static LorvaraCompsiteActionType GetCompositeActionType(this LorvaraSingleBeamModel model)
        {
            // Full composite is tried before plug composite, so a model where full composite is
            // both flagged and possible never reports plug composite. Example: CompositeDesign set
            // but not possible, with the plug flag set and plug action possible, gives
            // PlugComposite.
            if (model.CellBeam.CompositeDesign &&
                model.IsCompositeDesignPossible())
            {
                return LorvaraCompsiteActionType.Composite;
            }
            else if (model.CellBeam.FENVAVIAPlugComposite &&
                     model.IsPlugCompoActionPossible())
            {
                return LorvaraCompsiteActionType.PlugComposite;
            }
            return LorvaraCompsiteActionType.NonComposite;
        }
        public static bool IsOverallDepthAcceptableForPlugComp(this LorvaraSingleBeamModel model)
        {
            // Non-concrete slab details pass an overall depth of 0. For any slab type other than
            // NoSlab, the height above the bottom flange must then be at most 1 to pass.
            double overall_depth = model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).OverAllDepth : 0;
            return IsOverallDepthAcceptableForPlugComp(model.SlabDetails.SlabType, model.GetFENVAVIABeamDepthX(), overall_depth);
        }
        public static bool IsPCInsituDepthAcceptableForPlugComp(this LorvaraSingleBeamModel model)
        {
            // Only concrete slabs are accepted. A precast slab with zero in-situ depth is refused,
            // while other concrete slabs pass whatever their depth.
            if (!model.IsConSlab())
            {
                return false;
            }
            if (model.SlabDetails is LorvaraConcreteSlabBase &&
                ((LorvaraConcreteSlabBase)model.SlabDetails).Depth == 0 &&
                model.SlabDetails is LorvaraPUConcreteSlab)
            {
                return false;
            }
            return true;
        }
        public static bool IsDeckDeep(this LorvaraSingleBeamModel model)
        {
            // A slab that is set but is not a deck returns false at once. With null slab details
            // the check falls through to GetDeckSlab.
            if (model.SlabDetails != null &&
                model.SlabDetails.SlabType != LorvaraSlabType.Deck)
            {
                return false;
            }
            if (!model.GetDeckSlab().StandardDeck)
            {
                return false;
            }
            LorvaraSteelDeck deck = model.GetDeckSlab().Deck;
            // A standard deck is looked up by its country and name in the standard deck resources,
            // and that entry's Deep flag is the answer.
            LorvaraCellBeamSteelDeckResourceData standardDeck = LorvaraCellBeamStandardDeckResourceManager.GetStandardDeckByName(deck.Country, deck.Name);
            return standardDeck.Deep;
        }
        /// <summary>
        /// Reentrant Deck: Must-be determined from deck crest + width + troughwidth > trough spacing
        /// </summary>
        /// <param name="model"></param>
        /// <returns></returns>
        public static bool IsReentrantDeck(this LorvaraSingleBeamModel model)
        {
            // A deck counts as reentrant when crest width plus trough width exceeds the trough
            // spacing. Example: crest 40, trough 100 and spacing 150 give 140, so false; a crest
            // of 60 gives 160, so true. GetDeckSlab throws for a slab that is not a deck.
            LorvaraSteelDeck deck = model.GetDeckSlab().Deck;
            double CrestWidth = deck.CrestWidth;
            double TroughWidth = deck.TroughWidth;
            double TroughSpacing = deck.TroughSpacing;
            if ((CrestWidth + TroughWidth) > TroughSpacing)
            {
                return true;
            }
            return false;
        }
        public static bool IsDeckVoidsFilledAvailable(this LorvaraSingleBeamModel model)
        {
            // The checks run in order, and the first failure returns false: beam type, slab type,
            // both sides perpendicular, fire check availability, then reentrant shape. The
            // reentrant test comes last because it needs a deck, which the slab test ensures
            // whenever slab details are set.
            if (!model.IsCellOrPlate())
            {
                return false;
            }
            if (model.SlabDetails != null &&
                model.SlabDetails.SlabType != LorvaraSlabType.Deck)
            {
                return false;
            }
            if ((!model.Side1Perpendicular) || (!model.Side2Perpendicular))
            {
                return false;
            }
            if (!model.FireCheckAvailable())
            {
                return false;
            }
            if (model.IsReentrantDeck())
            {
                return false;
            }

            return true;
        }
        /// <summary>
        /// Gets the automation options available for the depth, the cell diameter and the cell pitch.
        /// </summary>
        public static void AutomateAvailableOptions(this LorvaraSingleBeamModel model, out LorvaraCellBeamAutomateOptions[] depth, out LorvaraCellBeamAutomateOptions[] cellDia, out LorvaraCellBeamAutomateOptions[] cellpitch)
        {
            List<LorvaraCellBeamAutomateOptions> _depth = new List<LorvaraCellBeamAutomateOptions>();
            List<LorvaraCellBeamAutomateOptions> _cellDia = new List<LorvaraCellBeamAutomateOptions>();
            List<LorvaraCellBeamAutomateOptions> _cellpitch = new List<LorvaraCellBeamAutomateOptions>();

            // For cell and plate beams the options depend on the construction type and on whether
            // any transverse beams exist. Construction types other than NoSlab and Precast add
            // nothing, so all three arrays come back empty but not null.
            if (model.IsCellOrPlate())
            {
                var constructionType = model.ConstructionType;
                // Count is read directly, so TransverseBeams must not be null here.
                bool hasSecondarybeams = model.TransverseBeams.Count > 0;
                //No slab construction, with secondary beams
                if (constructionType == LorvaraCellBeamConstructionType.NoSlab && hasSecondarybeams)
                {
                    _depth.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _depth.Add(LorvaraCellBeamAutomateOptions.Restricted);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Both);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Auto);
                }
                //No slab construction, without secondary beams
                if (constructionType == LorvaraCellBeamConstructionType.NoSlab && !hasSecondarybeams)
                {
                    _depth.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _depth.Add(LorvaraCellBeamAutomateOptions.Restricted);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Auto);
                }
                //Hollowcore/Precast PCI Construction  with secbeams
                if (constructionType == LorvaraCellBeamConstructionType.Precast && hasSecondarybeams)
                {
                    _depth.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _depth.Add(LorvaraCellBeamAutomateOptions.Restricted);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Both);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Limited);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Both);
                }
                //Precast PCI Construction
                if (constructionType == LorvaraCellBeamConstructionType.Precast && !hasSecondarybeams)
                {
                    // Among the cell and plate cases, only precast construction without transverse
                    // beams offers Both for depth.
                    _depth.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _depth.Add(LorvaraCellBeamAutomateOptions.Restricted);
                    _depth.Add(LorvaraCellBeamAutomateOptions.Both);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _cellpitch.Add(LorvaraCellBeamAutomateOptions.Both);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Auto);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Limited);
                    _cellDia.Add(LorvaraCellBeamAutomateOptions.Both);
                }
            }
            else //Universal Slimflor beam
            {
                // Every beam that is not cell or plate gets one fixed set: Restricted or Both for
                // depth, and Auto for pitch and diameter.
                _depth.Add(LorvaraCellBeamAutomateOptions.Restricted);
                _depth.Add(LorvaraCellBeamAutomateOptions.Both);
                _cellpitch.Add(LorvaraCellBeamAutomateOptions.Auto);
                _cellDia.Add(LorvaraCellBeamAutomateOptions.Auto);
            }

            // The lists are copied to arrays, so callers get fixed-size results that later calls
            // cannot change.
            depth = _depth.ToArray();
            cellDia = _cellDia.ToArray();
            cellpitch = _cellpitch.ToArray();
        }

        public static void GetTranseverBeamData(this LorvaraSingleBeamModel model, out int transeverBeamNumber, out double[] transeverBeamMasses, out double[] transeverBeamLocations, out LorvaraBeamSides[] transeverBeamSides)
        {
            // All outputs are assigned first, so the early return leaves a count of 0 and three
            // null arrays rather than empty ones.
            transeverBeamMasses = null;
            transeverBeamLocations = null;
            transeverBeamSides = null;
            transeverBeamNumber = 0;
            if (model.TransverseBeams == null ||
                model.TransverseBeams.Count == 0)
            {
                return;
            }
            transeverBeamNumber = model.TransverseBeams.Count;
            transeverBeamMasses = new double[transeverBeamNumber];
            transeverBeamLocations = new double[transeverBeamNumber];
            transeverBeamSides = new LorvaraBeamSides[transeverBeamNumber];
            // The three arrays are parallel: index i in each one describes TransverseBeams[i], in
            // collection order.
            for (int i = 0; i < transeverBeamNumber; i++)
            {
                LorvaraBeamSides _Side = model.TransverseBeams[i].Side;
                transeverBeamMasses[i] = model.TransverseBeams[i].Mass;
                transeverBeamLocations[i] = model.TransverseBeams[i].Location;
                transeverBeamSides[i] = _Side;
            }
        }

        public static double[] GetTranseverBeamLocations(this LorvaraSingleBeamModel model)
        {
            double[] transeverBeamLocations = null;
            if (model.TransverseBeams == null ||
                model.TransverseBeams.Count == 0)
            {
                // Returns null, not an empty array, when TransverseBeams is null or empty.
                // Otherwise the locations come back in collection order.
                return transeverBeamLocations;
            }
            int numOfTBeams = model.TransverseBeams.Count;
            double[] transeverBeamMasses = new double[numOfTBeams];
            transeverBeamLocations = new double[numOfTBeams];
            LorvaraBeamSides[] transeverBeamSides = new LorvaraBeamSides[numOfTBeams];
            for (int i = 0; i < numOfTBeams; i++)
            {
                LorvaraBeamSides _Side = model.TransverseBeams[i].Side;
                transeverBeamMasses[i] = model.TransverseBeams[i].Mass;
                transeverBeamLocations[i] = model.TransverseBeams[i].Location;
                transeverBeamSides[i] = _Side;
            }
            return transeverBeamLocations;
        }

        /// <summary>
        /// returns null if no LoadCases are defined
        /// </summary>
        public static LorvaraLoadCombination[] GetLoadCombs(this LorvaraSingleBeamModel model)
        {
            //Extract Load combinations
            List<LorvaraLoadCombination> _loadCombs = new List<LorvaraLoadCombination>();

            // A null LoadCases gives null, while an empty collection gives an empty array.
            if (model.LoadCases == null)
            {
                return null;
            }

            foreach (LorvaraLoadCaseBase loadT in model.LoadCases)
            {
                // Each case's combination is cast to LorvaraLoadCombination, so a case holding any
                // other combination type throws InvalidCastException.
                _loadCombs.Add((LorvaraLoadCombination)loadT.LoadCombination);
            }

            return _loadCombs.ToArray();
        }
        /// <summary>
        /// returns null if no LoadCases are defined
        /// </summary>
        public static LorvaraLoadCombination GetLoadCombByNo(this LorvaraSingleBeamModel model, int no)
        {
            if (model.LoadCases == null)
            {
                return null;
            }

            // Cases are scanned in order, and the first one whose CombNo matches wins. Its
            // combination comes from GetComb, not from the LoadCombination property that
            // GetLoadCombs reads.
            foreach (LorvaraLoadCaseBase loadT in model.LoadCases)
            {
                if (loadT.CombNo == no)
                {
                    return loadT.GetComb();
                }
            }
            return null;
        }

        public static void AutoCalcStudZone(this LorvaraSingleBeamModel model, out double[] zoneLengths, out int numZones)
        {
            int numSecBeam = 0;
            if (model.TransverseBeams != null)
            {
                numSecBeam = model.TransverseBeams.Count;
            }
            // With no transverse beams, the span is split into three zones of a quarter, a half
            // and a quarter. Example: a span of 8000 gives 2000, 4000 and 2000.
            numZones = 3;
            if (numSecBeam > 0)
            {
                // With n transverse beams there are n + 1 zones, bounded by the supports and the
                // beam locations.
                numZones = (numSecBeam + 1);
            }
            zoneLengths = new double[numZones];
            if (numSecBeam == 0 || model.TransverseBeams == null)
            {
                zoneLengths[0] = (model.CellBeam.Span / 4.0);
                zoneLengths[1] = (model.CellBeam.Span / 2.0);
                zoneLengths[2] = (model.CellBeam.Span / 4.0);
                return;
            }
            // Example: a span of 9000 with transverse beams at 2000 and 5000 gives zones of 2000,
            // 3000 and 4000. The middle zones are differences between consecutive locations, so
            // they are positive only when TransverseBeams is in order of location.
            for (int i = 0; i < numZones; i++)
            {
                if (i == 0)
                {
                    zoneLengths[i] = (model.TransverseBeams[i].Location);
                }
                else if (i == (numZones - 1))
                {
                    zoneLengths[i] = (model.CellBeam.Span - model.TransverseBeams[i - 1].Location);
                }
                else
                {
                    zoneLengths[i] = (model.TransverseBeams[i].Location - model.TransverseBeams[i - 1].Location);
                }
            }
        }

        /// <summary>
        /// Number of points of contra-forces to be applied to the compression flange for construction loads only
        /// Auto Calculates restraintts into spacing or calculates spacing
        /// </summary>
        public static void AutoRestraintsSpacing(this LorvaraSingleBeamModel model, int restraintNo, double spacing, out int calculatedRestraintNo, out double calculatedSpacing, out double[] XfromLHS, out double[] k)
        {
            calculatedSpacing = 0.0;
            calculatedRestraintNo = 0;
            XfromLHS = null;
            k = null;

            if (model.CellBeam == null || model.CellBeam.GeometryProfile == null)
            {
                throw new LorvaraCellBeamAppException("No beam profile is defined");
            }

            // At least one of the count and the spacing must be positive. Otherwise the method
            // throws with a message meant for the user.
            if (restraintNo <= 0 && spacing <= 0)
            {
                throw new LorvaraCellBeamAppException("Error: Please specify default spacing and/or number of restraints to flange before selecting this option");
            }

            // Restraint positions are measured along the profile length, not along CellBeam.Span.
            double span = model.CellBeam.GeometryProfile.Length;

            // With both count and spacing given, restraints go at one spacing, two spacings and so
            // on from the left end, and any that would reach the span are dropped. Example: span
            // 6000, spacing 2500 and three requested give 2500 and 5000, so calculatedRestraintNo
            // is 2.
            if (restraintNo > 0 && spacing > 0)
            {
                List<double> _xFromLHS = new List<double>();
                for (int i = 0; i < restraintNo; i++)
                {
                    if (spacing * (i + 1) < span)
                    {
                        _xFromLHS.Add(spacing * (i + 1));
                        calculatedRestraintNo++;
                    }
                }
                XfromLHS = new double[calculatedRestraintNo];
                _xFromLHS.CopyTo(0, XfromLHS, 0, calculatedRestraintNo);
                calculatedSpacing = spacing;
            }
            else if (restraintNo == 0 && spacing > 0)
            {
                // With only a spacing, as many restraints as fit are centred on the span. Example:
                // span 6000 and spacing 2500 give floor(2.4) = 2 restraints, a left gap of (6000 -
                // 2500) / 2 = 1750, and positions 1750 and 4250. A spacing larger than the span
                // gives 0 restraints and an empty array.
                calculatedRestraintNo = (int)(Math.Floor(span / spacing));
                calculatedSpacing = spacing;
                double leftSpacing = (span - (((double)calculatedRestraintNo - 1) * spacing)) / 2;
                XfromLHS = new double[calculatedRestraintNo];
                if (calculatedRestraintNo > 0)
                {
                    XfromLHS[0] = leftSpacing;
                }
                for (int i = 1; i < calculatedRestraintNo; i++)
                {
                    XfromLHS[i] = XfromLHS[i - 1] + spacing;
                }
            }
            else if (restraintNo > 0 && spacing == 0)
            {
                // With only a count, the spacing is span / (count + 1), so the restraints divide
                // the span evenly. Example: span 6000 and 2 restraints give a spacing of 2000, a
                // left gap of (6000 - 2000) / 2 = 2000, and positions 2000 and 4000.
                calculatedRestraintNo = restraintNo;
                calculatedSpacing = span / (restraintNo + 1);
                double leftSpacing = (span - (((double)calculatedRestraintNo - 1) * calculatedSpacing)) / 2;
                XfromLHS = new double[calculatedRestraintNo];
                XfromLHS[0] = leftSpacing;
                for (int i = 1; i < calculatedRestraintNo; i++)
                {
                    XfromLHS[i] = XfromLHS[i - 1] + calculatedSpacing;
                }
            }
            else
            {
                // Reached for inputs such as a negative count with a positive spacing, or a
                // positive count with a negative spacing.
                throw new NotSupportedException();
            }

            // There is one factor per segment between restraints: n restraints make n + 1
            // segments, and each segment is given a factor of 1.0.
            k = new double[XfromLHS.Length + 1];
            for (int i = 0; i <= XfromLHS.Length; i++)
            {
                k[i] = 1.0;
            }

        }
        public static bool HasTransverseBeams(this LorvaraSingleBeamModel model)
        {
            // Count is read without a null check, unlike GetTranseverBeamData, so TransverseBeams
            // must exist.
            if (model.TransverseBeams.Count > 0)
            {
                return true;
            }
            return false;
        }
        public static bool HasSide1SecBeams(this LorvaraSingleBeamModel model)
        {
            // A transverse beam marked Both counts for either side, so one Both beam makes this
            // method and HasSide2SecBeams both return true.
            foreach (LorvaraTransverseBeam item in model.TransverseBeams)
            {
                if (item.Side == LorvaraBeamSides.Side1 || item.Side == LorvaraBeamSides.Both)
                {
                    return true;
                }
            }
            return false;
        }
        public static bool HasSide2SecBeams(this LorvaraSingleBeamModel model)
        {
            foreach (LorvaraTransverseBeam item in model.TransverseBeams)
            {
                if (item.Side == LorvaraBeamSides.Side2 || item.Side == LorvaraBeamSides.Both)
                {
                    return true;
                }
            }
            return false;
        }
        public static void GetFinalSecDetails(this LorvaraSingleBeamModel model, out string bt, out string SeTy, out string SeDe)
        {
            string btype, st, stt, stb;
            // Only bt is kept from GetBeamType's beam texts. stt and stb supply the section names
            // used for cut sections.
            GetBeamType(model, out btype, out st, out bt, out stt, out stb);
            SeTy = "";
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            double tf, tw, bf, tfb, twb, bfb, topFlgWleftFlg, topFlgWrightFlg;
            LorvaraCrossSectionType top, bot;
            int topParentID;
            int botParentID;
            // From the many dimensions GetSecDim returns, only the thicknesses and widths for the
            // uncut section text are used.
            profile.GetSecDim(out tf, out tw, out bf, out tfb, out top, out topParentID, out twb, out bfb, out topFlgWleftFlg, out topFlgWrightFlg, out bot, out botParentID);
            double depth1 = model.GetLeftDepth(), depth2 = model.GetRightDepth();
            double woDia = model.GetWebOpeningDia();
            double cellSpacing = model.GetCellSpacing();
            double beamMass = 0.0;
            // An uncut section lists plate dimensions and takes its mass from the profile
            // geometry. A cut section lists its parent section names and uses GetStandardMass,
            // which throws for uncut profiles, hence the branch.
            if (profile.CuttingType == LorvaraCellBeamProfileCuttingType.NONE)
            {
                SeTy = (SeTy + "Top Flg.: ") + string.Format("{0:0}", tf) + " x " + string.Format("{0:0}", tw) + "\n";
                SeTy = (SeTy + "Btm Flg.: ") + string.Format("{0:0}", twb) + " x " + string.Format("{0:0}", bfb) + "\n";
                beamMass = model.GetBeamMass();
            }
            else
            {
                SeTy = SeTy + "Top: " + stt + "\n";
                SeTy = SeTy + "Btm: " + stb + "\n";
                beamMass = model.GetStandardMass();
            }
            // The mass is shown with at most one decimal, for example 63.5 kg/m or 60 kg/m.
            SeTy = SeTy + "Beam Mass = " + string.Format("{0:0.#} kg/m", beamMass);
            if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
            {
                SeTy = SeTy + "\nFlange Clearance: " + string.Format("{0:0.0} mm", model.GetFENVAVIAFlangeClearance());
            }

            SeDe = "";
            // Prismatic and curved profiles have one depth, read at the left end. Tapered profiles
            // show the larger and the smaller of the two end depths instead.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.PRISMATIC || profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                SeDe = SeDe + "Finished Depth:   " + string.Format("{0:0.0} mm", depth1) + "\n";
            }
            else
            {
                SeDe = SeDe + "Maximum Depth:    " + string.Format("{0:0} mm", Math.Max(depth1, depth2)) + "\n";
                SeDe = SeDe + "Minimum Depth:    " + string.Format("{0:0} mm", Math.Min(depth1, depth2)) + "\n";
            }
            if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
            {
                SeDe = SeDe + "Slab Zone Depth: " + string.Format("{0:0.0} mm", model.GetFENVAVIABeamDepthX()) + "\n";
            }
            SeDe = SeDe + "Cell Diameter:    " + string.Format("{0:0} mm", woDia) + "\n";
            SeDe = SeDe + "Cell Spacing:     " + string.Format("{0:0} mm", cellSpacing);
        }

        public static bool IsBothSidesPerpendicular(this LorvaraSingleBeamModel model)
        {
            return (model.Side1Perpendicular && model.Side2Perpendicular);
        }
        public static bool IsBothSidesParallel(this LorvaraSingleBeamModel model)
        {
            return (!model.Side1Perpendicular && !model.Side2Perpendicular);
        }
        public static bool IsOpeningPlug(this LorvaraSingleBeamModel model)
        {
            // Starts true and turns false when any two neighbouring openings both carry infill
            // stiffeners. With zero or one opening the loop does not run, and the result stays
            // true.
            bool flag = true;
            var profile = model.GetProfile();
            var _list = profile.Openings;
            for (int i = 0; i < _list.Count - 1; i++)
            {
                if (_list[i].HasInfillStiff() && _list[i + 1].HasInfillStiff())
                {
                    flag = false;
                }
            }
            return flag;
        }
        public static bool IsTeeSolidFlag(this LorvaraSingleBeamModel model, bool top)
        {
            var profile = model.GetProfile();
            var _list = profile.Openings;
            // Only circular openings are examined; openings of any other type are skipped. An
            // empty opening list gives true.
            for (int i = 0; i < _list.Count; i++)
            {
                if (_list[i].Type == LorvaraWebOpeningType.Circular)
                {
                    // A circular opening without an infill stiffener fails the check outright.
                    if (!_list[i].HasInfillStiff())
                    {
                        return false;
                    }
                    LorvaraCellBeamCircularWebOpeningStiffType type = model.GetInfilType(i);
                    if (type != LorvaraCellBeamCircularWebOpeningStiffType.FILLED)
                    {
                        // FILLED satisfies both the top and the bottom check. Otherwise the top
                        // check accepts only SQUARED_TOP and the bottom check only SQUARED_BOT.
                        // Example: a SQUARED_TOP opening passes with top true and fails with top
                        // false.
                        if (
                            (!top || type != LorvaraCellBeamCircularWebOpeningStiffType.SQUARED_TOP) &&
                            (top || type != LorvaraCellBeamCircularWebOpeningStiffType.SQUARED_BOT)
                           )
                        {
                            return false;
                        }
                    }
                }
            }
            return true;
        }
        public static double SlabDepthAboveTopFlange(this LorvaraSingleBeamModel model)
        {
            // Slab details that are not concrete count as zero depth here.
            double concDepth = model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).Depth : 0;

            // Cell and plate beams with precast or hollowcore units return the unit slab's overall
            // depth. Their other slabs return the in-situ depth.
            if (model.IsCellOrPlate() &&
                !model.IsPrecastSlab())
            {
                return concDepth;
            }
            if (model.IsCellOrPlate() &&
                model.IsPrecastSlab())
            {
                return model.GetPcuSlab().OverAllDepth;
            }
            if (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
            {
                if (model.IsConSlab())
                {
                    // For FENVAVIA, the slab depth above the steel is the overall depth minus the
                    // steel height above the bottom flange. This can be negative if the slab is
                    // thinner.
                    double d = model.GetLeftDepth() - model.GetBotSecFlangeThk();
                    return ((LorvaraConcreteSlabBase)model.SlabDetails).OverAllDepth - d;
                }
                // A FENVAVIA beam without a concrete slab has no slab depth above the steel.
                return 0.0;
            }
            throw new NotSupportedException();
        }
        public static double GetSlabOverAllDepth(this LorvaraSingleBeamModel model)
        {
            // Returns 0 for null or non-concrete slab details, since the is test is false for
            // null.
            if (!(model.SlabDetails is LorvaraConcreteSlabBase))
            {
                return 0;
            }

            return ((LorvaraConcreteSlabBase)model.SlabDetails).OverAllDepth;
        }
        /// <summary>
        /// Returns true if End Force Or End Moment exist
        /// It Check all serviceability (Dead, Live, SuperDead) and Construction end forces
        /// </summary>
        public static bool EndForcesOrMomentsExist(this LorvaraSingleBeamModel model)
        {
            // Any non-zero end force or moment in any load group counts, whatever its sign. The
            // construction and roof groups are checked by the two methods below.
            LorvaraBeamElement cBeam = model.CellBeam;
            if (cBeam.HorizForce_dead.Value != 0 ||
                cBeam.LeftEndMoment_dead.Value != 0 ||
                cBeam.RightEndMoment_dead.Value != 0 ||
                cBeam.HorizForce_live.Value != 0 ||
                cBeam.LeftEndMoment_live.Value != 0 ||
                cBeam.RightEndMoment_live.Value != 0 ||
                cBeam.HorizForce_superdead.Value != 0 ||
                cBeam.LeftEndMoment_superdead.Value != 0 ||
                cBeam.RightEndMoment_superdead.Value != 0 ||
                model.ConstEndForcesOrMomentsExist() ||
                model.RoofEndForcesOrMomentsExist())
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Returns true if End Force Or End Moment exist
        /// It Check only the roof end forces
        /// </summary>
        public static bool RoofEndForcesOrMomentsExist(this LorvaraSingleBeamModel model)
        {
            // Covers the horizontal forces and both end moments for normal snow, exceptional snow,
            // wind up and wind down.
            LorvaraBeamElement cBeam = model.CellBeam;
            if (cBeam.HorizForce_NoramlSnow.Value != 0 ||
                cBeam.HorizForce_ExSnow.Value != 0 ||
                cBeam.LeftEndMoment_NoramlSnow.Value != 0 ||
                cBeam.LeftEndMoment_ExSnow.Value != 0 ||
                cBeam.RightEndMoment_NormalSnow.Value != 0 ||
                cBeam.RightEndMoment_ExSnow.Value != 0 ||
                cBeam.HorizForce_windup.Value != 0 ||
                cBeam.LeftEndMoment_windup.Value != 0 ||
                cBeam.RightEndMoment_windup.Value != 0 ||
                cBeam.HorizForce_winddown.Value != 0 ||
                cBeam.LeftEndMoment_winddown.Value != 0 ||
                cBeam.RightEndMoment_winddown.Value != 0)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Returns true if End Force Or End Moment exist
        /// It Check only the construction stage end forces
        /// </summary>
        public static bool ConstEndForcesOrMomentsExist(this LorvaraSingleBeamModel model)
        {
            LorvaraBeamElement cBeam = model.CellBeam;
            if (cBeam.HorizForce_construction.Value != 0 ||
                cBeam.LeftEndMoment_construction.Value != 0 ||
                cBeam.RightEndMoment_construction.Value != 0)
            {
                return true;
            }
            return false;
        }
        public static bool FireCheckAvailable(this LorvaraSingleBeamModel model)
        {
            return !model.FireNotAvailable();
        }
        public static bool FireApplicable(this LorvaraSingleBeamModel model)
        {
            return !model.FireNotApplicable();
        }
        public static bool HasExceptionalSnowLoads(this LorvaraSingleBeamModel model)
        {
            // Looks at both the applied loads and the exceptional snow end values. The loop does
            // not stop at the first match; either source sets the flag.
            bool flag = false;
            foreach (ILorvaraLoadBase item in model.CellBeam.Loads)
            {
                if (item.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.ExceptionalSnow))
                {
                    flag = true;
                }
            }

            // Only positive end values count here, unlike EndForcesOrMomentsExist, which counts
            // any non-zero value.
            if (model.CellBeam.LeftEndMoment_ExSnow.Value > 0.0 ||
                model.CellBeam.RightEndMoment_ExSnow.Value > 0.0 ||
                model.CellBeam.HorizForce_ExSnow.Value > 0.0 ||
                model.CellBeam.LeftEndMoment_ExSnow.Value > 0.0 ||
                model.CellBeam.RightEndMoment_ExSnow.Value > 0.0 ||
                model.CellBeam.HorizForce_ExSnow.Value > 0.0)
            {
                flag = true;
            }

            return flag;
        }
        public static void GetGeneralInfo(this LorvaraSingleBeamModel model, out string description, out string companyName, out string clientName, out string reference, out string jobNo, out string engineer, out string revision)
        {
            companyName = model.CompanyName;
            clientName = model.ClientName;
            reference = model.Reference;
            jobNo = model.JobNo;
            engineer = model.Engineer;
            description = model.Description;
            revision = model.Revision;
        }
        public static bool CanPropBeam(this LorvaraSingleBeamModel model)
        {
            // Propping is offered only to composite or plug composite beams, and not when the deck
            // itself is propped. Together with CanPropDeck, this keeps beam propping and deck
            // propping from being in use at once.
            if (model.GetCompositeActionType() == LorvaraCompsiteActionType.NonComposite)
            {
                return false;
            }
            if (model.SlabDetails != null &&
                model.SlabDetails.SlabType == LorvaraSlabType.Deck &&
                model.GetDeckSlab().ProppedDeck)
            {
                return false;
            }
            return true;
        }
        public static bool UseBeamAsPropped(this LorvaraSingleBeamModel model)
        {
            // The stored Propped flag is ignored unless propping is allowed, so a non-composite
            // beam reports unpropped even when the flag is set.
            if (!model.CanPropBeam())
            {
                return false;
            }

            return model.CellBeam.Propped;
        }
        public static bool CanPropDeck(this LorvaraSingleBeamModel model)
        {
            // Deck propping is refused for non-composite beams and for beams marked propped. Slab
            // details that are set must be a deck.
            if (model.GetCompositeActionType() == LorvaraCompsiteActionType.NonComposite)
            {
                return false;
            }
            if (model.CellBeam.Propped)
            {
                return false;
            }
            if (model.SlabDetails != null && model.SlabDetails.SlabType != LorvaraSlabType.Deck)
            {
                return false;
            }
            return true;
        }
        public static bool UseDeckAsPropped(this LorvaraSingleBeamModel model)
        {
            if (!model.CanPropDeck())
            {
                return false;
            }
            // With a deck slab, the deck's own ProppedDeck flag gives the answer.
            if (model.SlabDetails != null && model.SlabDetails.SlabType == LorvaraSlabType.Deck)
            {
                return ((LorvaraConcreteDeckingSlab)model.SlabDetails).ProppedDeck;
            }
            throw new NotSupportedException();
        }
        public static double CalcConcreteWeight(this LorvaraSingleBeamModel model, bool wetConcrete)
        {
            // Both the construction type and the slab type can signal no slab, and either one
            // gives zero weight.
            if (model.ConstructionType == LorvaraCellBeamConstructionType.NoSlab ||
                model.SlabDetails.SlabType == LorvaraSlabType.NoSlab)
            {
                return 0;
            }
            // For dry weight, the wet weight is scaled by dry density over wet density. Example:
            // wet 2400 and dry 2350 give a factor of about 0.979. Data from a third party keeps
            // the factor at 1.0 in both cases.
            double factor = 1.0;
            if (model.SlabDetails.SlabType != LorvaraSlabType.NoSlab &&
                !model.IsCBXDataFrom3rdParty())
            {
                LorvaraConcreteSlabBase concreteSlab = (LorvaraConcreteSlabBase)model.SlabDetails;
                if (!wetConcrete)
                {
                    factor = concreteSlab.ConcreteDryDensity / concreteSlab.ConcreteWetDensity;
                }
            }
            // The result is the factor times the in-situ concrete weight plus the ponding load.
            // Ponding is 0 outside Eurocode deck or precast cases. Slab types other than deck,
            // solid, precast and hollowcore reach the exception.
            if (model.SlabDetails.SlabType == LorvaraSlabType.Deck ||
                model.SlabDetails.SlabType == LorvaraSlabType.Solid ||
                model.IsPrecastSlab())
            {
                LorvaraConcreteSlabBase concreteSlab = (LorvaraConcreteSlabBase)model.SlabDetails;
                return (factor * (concreteSlab.GetInsituConcreteWeight() + model.GetPondingEffectLoad()));
            }
            throw new NotSupportedException();
        }
        public static double CalcImposedReductionFactor(this LorvaraSingleBeamModel model)
        {
            // Span and spacing are divided by 1000 to give metres, so the area passed on is in
            // square metres. Example: a span of 9000 and a spacing of 6000 give 9 × 6 = 54.
            double span = model.CellBeam.Span / 1000;
            double loadedWidth = model.GetBeamSpacing() / 1000;
            // Reduction applies only when it is enabled and the code is BS5950 or Eurocode.
            // Otherwise the factor is 1.0, meaning no reduction.
            if (model.ImposedLoadReduction &&
                model.DesignCode == LorvaraDesignCodeType.BS5950)
            {
                return LorvaraBS5950.Instance.CalcImposedReductionFactor(span * loadedWidth);
            }
            else if (model.ImposedLoadReduction &&
                     model.DesignCode == LorvaraDesignCodeType.Eurocode)
            {
                return LorvaraEC.Instance(model.ECAnnexType).CalcImposedReductionFactor(model.Cat, span * loadedWidth);
            }
            return 1.0;
        }

        public static double GetBeamWeightLoad(this LorvaraSingleBeamModel model)
        {
            LorvaraBeamElement cellBeam = model.CellBeam;
            // Steel density comes from the model's design code and annex, so the self-weight
            // changes when either setting changes.
            double steelDensity = LorvaraDesignCodeBase.GetCode(model.DesignCode, model.ECAnnexType).SteelDensity;
            // The mass per metre from the profile is converted to a line load in N/mm.
            return LorvaraUnitConverter.kgOverMToNOverMM(cellBeam.GeometryProfile.GetMass(steelDensity), -1);
        }

        public static double GetBeamMass(this LorvaraSingleBeamModel model)
        {
            LorvaraBeamElement cellBeam = model.CellBeam;
            double steelDensity = LorvaraDesignCodeBase.GetCode(model.DesignCode, model.ECAnnexType).SteelDensity;
            // The mass per metre is computed at the code's steel density. GetFinalSecDetails shows
            // it in kg/m.
            return cellBeam.GeometryProfile.GetMass(steelDensity);
        }

        public static double GetStandardMass(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = (LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile;
            if (profile.CuttingType == LorvaraCellBeamProfileCuttingType.NONE)
            {
                throw new NotSupportedException("Check GetStandardMass method");
            }
            // By default the mass is the mean of the top and bottom section masses.
            double beamDensity = (profile.GetTopSec().Mass + profile.GetBotSec().Mass) / 2;
            LorvaraCrossSectionType topT = model.GetTopSecType();
            LorvaraCrossSectionType botT = model.GetBotSecType();
            // The mask test is true when neither section type has bits outside UNIVERSAL_BEAM. In
            // that case the mass is read instead from the third 'x'-separated part of each parent
            // section name.
            if (topT == (topT & LorvaraCrossSectionType.UNIVERSAL_BEAM) &&
                botT == (botT & LorvaraCrossSectionType.UNIVERSAL_BEAM))
            {
                string mW = model.GetTopSectionParent().Name.Split('x')[2];
                string bW = model.GetBotSectionParent().Name.Split('x')[2];
                beamDensity = ((double.Parse(mW) + double.Parse(bW)) / 2);
            }
            // Rounds to the nearest 0.5. Example: names ending in 60.1 and 67.1 give 63.6, which
            // doubles to 127.2, rounds to 127 and halves to 63.5. A midpoint such as 63.75 doubles
            // to 127.5, rounds away from zero to 128, and gives 64.
            return (Math.Round(2 * beamDensity, MidpointRounding.AwayFromZero) / 2.0);
        }

        public static double GetBeamLoadingArea(this LorvaraSingleBeamModel model, out double side1Spacing, out double side2Spacing)
        {
            // Starts from each side's spacing as computed by GetBeamSpacing, then keeps only the
            // sides whose floor is perpendicular. The result is a loaded width. Example: 3000 and
            // 3000 with side 2 parallel give 3000.
            model.GetBeamSpacing(out side1Spacing, out side2Spacing);
            int s1 = (model.Side1Perpendicular ? 1 : 0);
            int s2 = (model.Side2Perpendicular ? 1 : 0);
            side1Spacing = s1 * side1Spacing;
            side2Spacing = s2 * side2Spacing;
            return side1Spacing + side2Spacing;
        }
        public static double GetBeamArea(this LorvaraSingleBeamModel model)
        {
            double side1Spacing, side2Spacing;
            // Both sides count whatever their direction, multiplied by the span. Example: side
            // spacings of 3000 and 3000 with a span of 9000 give 54,000,000.
            model.GetBeamSpacing(out side1Spacing, out side2Spacing);
            double span = model.GetSpan();
            double side1Area = side1Spacing * span;
            double side2Area = side2Spacing * span;
            return side1Area + side2Area;
        }
        public static double GetBeamActualLoadedArea(this LorvaraSingleBeamModel model)
        {
            double side1Spacing, side2Spacing;
            model.GetBeamSpacing(out side1Spacing, out side2Spacing);
            // A side counts if its floor is perpendicular or if transverse beams frame into it.
            int s1 = (model.Side1Perpendicular || model.HasSide1SecBeams() ? 1 : 0);
            int s2 = (model.Side2Perpendicular || model.HasSide2SecBeams() ? 1 : 0);
            double s1L = model.GetSpan();
            double s2L = model.GetSpan();
            int numTBeams = model.GetTransverseBeams().Count;
            // The first transverse beam shortens each side it frames by half its distance from the
            // left end. The last one shortens each side it frames by half its distance to the
            // right end. Example: span 9000 with one Side1 beam at 3000 gives 9000 - 1500 - 3000 =
            // 4500 for side 1, while side 2 stays 9000.
            for (int i = 0; i < numTBeams; i++)
            {
                LorvaraTransverseBeam tBeam = model.GetTransverseBeams()[i];
                if (i == 0 &&
                    (tBeam.Side == LorvaraBeamSides.Side1 || tBeam.Side == LorvaraBeamSides.Both))
                {
                    s1L -= tBeam.Location / 2;
                }
                if (i == 0 &&
                    (tBeam.Side == LorvaraBeamSides.Side2 || tBeam.Side == LorvaraBeamSides.Both))
                {
                    s2L -= tBeam.Location / 2;
                }

                if (i == (numTBeams - 1) &&
                    (tBeam.Side == LorvaraBeamSides.Side1 || tBeam.Side == LorvaraBeamSides.Both))
                {
                    s1L -= (model.GetSpan() - tBeam.Location) / 2;
                }
                if (i == (numTBeams - 1) &&
                    (tBeam.Side == LorvaraBeamSides.Side2 || tBeam.Side == LorvaraBeamSides.Both))
                {
                    s2L -= (model.GetSpan() - tBeam.Location) / 2;
                }
            }
            // Each side's area is its 0-or-1 flag times its spacing times its shortened length.
            double side1Area = s1 * side1Spacing * s1L;
            double side2Area = s2 * side2Spacing * s2L;
            return side1Area + side2Area;
        }

        public static double GetBeamSpacing(this LorvaraSingleBeamModel model)
        {
            double b;
            double a;
            // Only the total is returned; the per-side values are discarded.
            return model.GetBeamSpacing(out b, out a);
        }
        public static double GetBeamSpacing(this LorvaraSingleBeamModel model, out double side1Spacing, out double side2Spacing)
        {
            // Each side takes half of its floor spacing, the share of the floor this beam carries.
            side1Spacing = model.FloorSide1Spacing / 2.0;
            side2Spacing = model.FloorSide2Spacing / 2.0;
            LorvaraBeamElement cellBeam = model.CellBeam;
            // For an edge beam, side 1 becomes the larger of the full side-1 floor spacing and
            // half the wider flange. Example: floor spacings of 6000 and 6000 normally give 3000 +
            // 3000 = 6000. As an edge beam with 300 wide flanges, side 1 becomes max(6000, 150) =
            // 6000, and the total is 9000.
            if (cellBeam.EdgeElement)
            {
                LorvaraCellBeamSingleSegmentGeometryProfileController profile = (LorvaraCellBeamSingleSegmentGeometryProfileController)(cellBeam.GeometryProfile);
                double bS = profile.GetBotSecWidth();
                double tS = profile.GetTopSecWidth();
                side1Spacing = Math.Max(model.FloorSide1Spacing, Math.Max(bS, tS) / 2.0);
            }
            return side1Spacing + side2Spacing;
        }
        public static void TransverseBeamSelfWeight(this LorvaraSingleBeamModel model, int j, out double PL_T1, out double PL_T2)
        {
            PL_T1 = 0.0; PL_T2 = 0.0;
            // Transverse beam j gives a point load on each side it frames: its mass converted to a
            // line load, times half that side's floor spacing. A Both beam loads both sides; PL_T1
            // and PL_T2 stay 0 for sides it does not frame.
            if (model.TransverseBeams[j].Side == LorvaraBeamSides.Side1 || model.TransverseBeams[j].Side == LorvaraBeamSides.Both)
            {
                PL_T1 = LorvaraUnitConverter.kgOverMToNOverMM(model.TransverseBeams[j].Mass, -1) * model.FloorSide1Spacing / 2;
            }
            if (model.TransverseBeams[j].Side == LorvaraBeamSides.Side2 || model.TransverseBeams[j].Side == LorvaraBeamSides.Both)
            {
                PL_T2 = LorvaraUnitConverter.kgOverMToNOverMM(model.TransverseBeams[j].Mass, -1) * model.FloorSide2Spacing / 2;
            }
        }

        /// <summary>
        /// Return the reduced imposed load (floor live load), calculated using the span length and area supported
        /// from a single beam
        /// </summary>
        public static double GetReducedImposedLoad(this LorvaraSingleBeamModel model)
        {
            // Example: an occupancy load of 2.5 and a partitions load of 1.0 with a factor of 0.9
            // give 3.15.
            return (model.ImposedOccupancyLoad + model.ImposedPartitionsLoad) * model.CalcImposedReductionFactor();
        }

        public static bool HasNormalStageFactoredDirectLoads_V10(this LorvaraSingleBeamModel model, LorvaraLoadCombination comb)
        {
            bool hasFactoredDirectLoad = false;
            LorvaraPointLoad[] pointLoad = model.GetPointLoads();
            LorvaraDistributedLoad[] distributedLoad = model.GetDistributedLoad();
            // A point load counts when it is not an additional construction load and its value
            // times the combination factor is non-zero. The loop keeps going after a match.
            foreach (LorvaraPointLoad item in pointLoad)
            {
                if (!item.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalConstructionLoad) &&
                    item.Value * comb.GetLoadSourceFactor(item.LoadSource) != 0)
                {
                    hasFactoredDirectLoad = true;
                }
            }
            foreach (LorvaraDistributedLoad item in distributedLoad)
            {
                if (!item.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalConstructionLoad))
                {
                    // A distributed load counts when either end value is non-zero after factoring.
                    if (item.Value1 * comb.GetLoadSourceFactor(item.LoadSource) != 0 ||
                        item.Value2 * comb.GetLoadSourceFactor(item.LoadSource) != 0)
                    {
                        hasFactoredDirectLoad = true;
                    }
                }
            }
            return hasFactoredDirectLoad;
        }

        /// <summary>
        /// This works like the _V10 variant, except that a distributed load whose two end values
        /// differ also counts, even when its factor is zero. Example: ends of 0 and 5 with a factor
        /// of 0 give false in _V10 and true here.
        /// </summary>
        public static bool HasNormalStageFactoredDirectLoads(this LorvaraSingleBeamModel model, LorvaraLoadCombination comb)
        {
            bool hasFactoredDirectLoad = false;
            LorvaraPointLoad[] pointLoad = model.GetPointLoads();
            LorvaraDistributedLoad[] distributedLoad = model.GetDistributedLoad();
            foreach (LorvaraPointLoad item in pointLoad)
            {
                if (!item.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalConstructionLoad) &&
                    item.Value * comb.GetLoadSourceFactor(item.LoadSource) != 0)
                {
                    hasFactoredDirectLoad = true;
                }
            }
            foreach (LorvaraDistributedLoad item in distributedLoad)
            {
                if (!item.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.AdditionalConstructionLoad))
                {
                    if (item.Value1 != item.Value2 ||
                        item.Value1 * comb.GetLoadSourceFactor(item.LoadSource) != 0 ||
                        item.Value2 * comb.GetLoadSourceFactor(item.LoadSource) != 0)
                    {
                        hasFactoredDirectLoad = true;
                    }
                }
            }
            return hasFactoredDirectLoad;
        }

        [Obsolete("Obsolete from V10.1")]
        public static bool IsFloorImposedLessEqual9(this LorvaraSingleBeamModel model, LorvaraLoadCombination comb)
        {
            // The reduced imposed load is factored, rounded to three decimals and compared with
            // 0.009. Example: 0.0094 rounds to 0.009 and passes; 0.0096 rounds to 0.010 and fails.
            return (Math.Round(model.GetReducedImposedLoad() * comb.SafetyPartialLiveFactor, 3) <= 0.009);
        }
        /// <summary>
        /// Returns PondingEffectLoad only if DesignCode is Eurocode(LorvaraEC)
        /// </summary>
        /// <param name="model"></param>
        /// <returns></returns>
        public static double GetPondingEffectLoad(this LorvaraSingleBeamModel model)
        {
            // Ponding is added only for Eurocode models with a deck, precast or hollowcore slab.
            // BS5950 models always get 0.
            if (model.DesignCode == LorvaraDesignCodeType.Eurocode)
            {
                if (model.IsDeckSlab() ||
                    model.IsPrecastSlab())
                {
                    return model.PondingEffectLoad;
                }
            }
            return 0;
        }
        public static bool HasValidFireLoadComb(this LorvaraSingleBeamModel model)
        {
            //Extract Load combinations
            LorvaraObjCollectionBase<LorvaraLoadCaseBase> _loadCombs = model.LoadCases;
            // LoadCases must not be null here. A fire combination counts only if at least one of
            // its dead, live or superimposed dead factors is non-zero.
            for (int i = 0; i < _loadCombs.Count; i++)
            {
                LorvaraLoadCombination comb = (LorvaraLoadCombination)_loadCombs[i].LoadCombination;
                if (comb.DesignSituation == LorvaraDesignSituation.Fire)
                {
                    if (comb.SafetyPartialDeadFactor != 0 ||
                        comb.SafetyPartialLiveFactor != 0 ||
                        comb.SafetyPartialSuperDeadFactor != 0)
                    {
                        return true;
                    }
                }
            }
            return false;
        }
        /// <summary>
        /// Return true if Fire Check not available for this beam
        /// </summary>
        public static bool FireNotAvailable(this LorvaraSingleBeamModel model)
        {
            // Fire checks are unavailable when fire design is off, when no usable fire combination
            // exists, or when FireNotApplicable holds. FireCheckAvailable is the negation of this
            // method.
            if (!model.FireDesign)
            {
                return true;
            }
            return !model.HasValidFireLoadComb() || model.FireNotApplicable();
        }

        /// <summary>
        /// Returns true if Fire Check not applicable for this beam:
        /// a construction without slab, any end forces or moments,
        /// a depth/web thickness ratio above 100 or an asymmetry ratio below 0.25
        /// </summary>
        public static bool FireNotApplicable(this LorvaraSingleBeamModel model)
        {
            // A model with no-slab construction is excluded at once. The other tests only set the
            // flag, so every one of them is evaluated even after the first one trips.
            if (model.ConstructionType == LorvaraCellBeamConstructionType.NoSlab)
            {
                return true;
            }
            bool flag = false;
            if (model.EndForcesOrMomentsExist())
            {
                flag = true;
            }
            LorvaraBeamElement cellBeam = model.CellBeam;
            // Example: a depth to web thickness ratio of 105 excludes fire checks; a ratio of
            // exactly 100 does not.
            if (((LorvaraCellBeamSingleSegmentGeometryProfileController)cellBeam.GeometryProfile).GetDepthWebThkRatio() > 100)
            {
                flag = true;
            }
            // Example: an asymmetry ratio of 0.2 excludes fire checks; exactly 0.25 does not.
            if (((LorvaraCellBeamSingleSegmentGeometryProfileController)cellBeam.GeometryProfile).asymR() < 0.25)
            {
                flag = true;
            }
            return flag;
        }

        /// <summary>
        /// Returns a list of string with the bardias
        /// </summary>
        public static string[] GetBarDiaList(this LorvaraSingleBeamModel model)
        {
            return LorvaraDefaultModelDataProvider.GetBarDiaList();
        }
        /// <summary>
        /// Returns a list of string which includes normal density grade
        /// </summary>
        public static string[] GetNormalGradeList(this LorvaraSingleBeamModel model)
        {
            return LorvaraDefaultModelDataProvider.GetNormalGradeList(model.DesignCode);
        }
        /// <summary>
        /// Returns a list of string which includes light density grade
        /// </summary>
        public static string[] GetLightGradeList(this LorvaraSingleBeamModel model)
        {
            return LorvaraDefaultModelDataProvider.GetLightGradeList(model.DesignCode);
        }
        /// <summary>
        /// Returns a list of string with the meshes
        /// </summary>
        public static string[] GetMeshList(LorvaraECAnnexType ECAnnexType)
        {
            // These three mesh helpers are plain static methods keyed on the annex type, not
            // extension methods, so they need no model.
            return LorvaraPCUMeshHelper.GetAMeshAsStrings(ECAnnexType);
        }
        public static string[] GetPCUMeshNames(LorvaraECAnnexType ECAnnexType)
        {
            return LorvaraPCUMeshHelper.AsStrings(ECAnnexType);
        }
        public static string[] GetPCUMeshList(LorvaraECAnnexType ECAnnexType)
        {
            return LorvaraPCUMeshHelper.GetAllMeshList(ECAnnexType);
        }

        public static void GetStandardWeldedStudData(this LorvaraSingleBeamModel model, out double[] dia, out double[] height)
        {
            // The standard stud dimension tables depend on the slab type and the current stud
            // type, so slab details and a stud arrangement must both exist.
            LorvaraDefaultModelDataProvider.GetStandardWeldedStudData(model.SlabDetails.SlabType, model.GetStud().Type, out dia, out height);
        }

        public static LorvaraStudType[] GetApplicableStudTypes(this LorvaraSingleBeamModel model)
        {
            // BS5950 models offer Standard plus one second type, and every other code offers
            // Standard plus a different second type. A new array is built on each call.
            if (model.DesignCode == LorvaraDesignCodeType.BS5950)
            {
                return new LorvaraStudType[] { LorvaraStudType.Standard, LorvaraStudType.Halfen };
            }
            return new LorvaraStudType[] { LorvaraStudType.Standard, LorvaraStudType.Nelson };
        }
        /// <summary>
        /// Returns the concrete cube strength of the slab in accordance with the design code of the model
        /// </summary>
        public static double CalcConcreteCubeStrength(this LorvaraSingleBeamModel model)
        {
            // Null or non-concrete slab details throw NotSupportedException rather than return a
            // value.
            if (model.SlabDetails == null || !(model.SlabDetails is LorvaraConcreteSlabBase))
            {
                throw new NotSupportedException();
            }
            return CalcConcreteCubeStrength(((LorvaraConcreteSlabBase)model.SlabDetails).ConcreteGrade, model.DesignCode);
        }
        /// <summary>
        /// Returns the concrete cube strength of a concrete grade in accordance with a design code
        /// </summary>
        /// <param name="designCode"></param>
        public static double CalcConcreteCubeStrength(string concreteGrade, LorvaraDesignCodeType designCode)
        {
            // Under BS5950 the grade string is the cube strength itself, so "30" gives 30, and a
            // non-numeric grade makes double.Parse throw. Under Eurocode the grade string is
            // parsed into a concrete class by its string value. Other codes throw.
            if (designCode == LorvaraDesignCodeType.BS5950)
            {
                return double.Parse(concreteGrade);
            }
            else if (designCode == LorvaraDesignCodeType.Eurocode)
            {
                return LorvaraEC.GetCubeStrength((LorvaraEC.LorvaraConcreteClass)
                    LorvaraStringEnum.Parse(typeof(LorvaraEC.LorvaraConcreteClass), concreteGrade));
            }
            throw new NotSupportedException();
        }
        /// <summary>
        /// Returns the concrete cylinder strength of the slab in accordance with the design code of the model
        /// </summary>
        public static double CalcConcreteCylinderStrength(this LorvaraSingleBeamModel model)
        {
            if (model.SlabDetails == null || !(model.SlabDetails is LorvaraConcreteSlabBase))
            {
                throw new NotSupportedException();
            }
            return CalcConcreteCylinderStrength(((LorvaraConcreteSlabBase)model.SlabDetails).ConcreteGrade, model.DesignCode);
        }
        /// <summary>
        /// Returns the concrete cylinder strength of a concrete grade in accordance with a design code
        /// </summary>
        /// <param name="designCode"></param>
        public static double CalcConcreteCylinderStrength(string concreteGrade, LorvaraDesignCodeType designCode)
        {
            if (designCode == LorvaraDesignCodeType.BS5950)
            {
                // BS5950 first turns the grade into a cube strength and then converts that to a
                // cylinder strength. Eurocode reads the cylinder strength from the concrete class
                // directly.
                return LorvaraBS5950.Instance.GetCylinderStrength(CalcConcreteCubeStrength(concreteGrade, designCode));
            }
            else if (designCode == LorvaraDesignCodeType.Eurocode)
            {
                return LorvaraEC.GetCylinderStrength((LorvaraEC.LorvaraConcreteClass)
                    LorvaraStringEnum.Parse(typeof(LorvaraEC.LorvaraConcreteClass), concreteGrade));
            }
            throw new NotSupportedException();
        }

        public static LorvaraCrossSectionType GetBotSecType(this LorvaraSingleBeamModel model)
        {
            // GetSecDim fills every section dimension, but only the bottom section type is kept.
            // The cast throws if the profile is not the single segment controller.
            double tf, tw, bf, tfb, twb, bfb, topFlgWleftFlg, topFlgWrightFlg;
            LorvaraCrossSectionType top, bot;
            int topParentID;
            int botParentID;
            ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).GetSecDim(out tf, out tw, out bf, out tfb, out top, out topParentID, out twb, out bfb, out topFlgWleftFlg, out topFlgWrightFlg, out bot, out botParentID);
            return bot;
        }
        public static LorvaraCrossSectionType GetTopSecType(this LorvaraSingleBeamModel model)
        {
            // Same call as GetBotSecType, but only the top section type is kept.
            double tf, tw, bf, tfb, twb, bfb, topFlgWleftFlg, topFlgWrightFlg;
            LorvaraCrossSectionType top, bot;
            int topParentID;
            int botParentID;
            ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).GetSecDim(out tf, out tw, out bf, out tfb, out top, out topParentID, out twb, out bfb, out topFlgWleftFlg, out topFlgWrightFlg, out bot, out botParentID);
            return top;
        }

        public static double GetTopSecDepth(this LorvaraSingleBeamModel model)
        {
            return ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).TopTeeLeftDepth;
        }
        public static double GetBotSecDepth(this LorvaraSingleBeamModel model)
        {
            return ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).BotTeeLeftDepth;
        }

        /// <summary>
        /// Looks up the bottom parent section by its type and parent ID in the section resources.
        /// GetStandardMass reads its name, and IsCutDownBeam reads its depth.
        /// </summary>
        public static LorvaraCellBeamUCrossSecResourceData GetBotSectionParent(this LorvaraSingleBeamModel model)
        {
            double tf, tw, bf, tfb, twb, bfb, topFlgWleftFlg, topFlgWrightFlg;
            LorvaraCrossSectionType top, bot;
            int topParentID;
            int botParentID;
            ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).GetSecDim(out tf, out tw, out bf, out tfb, out top, out topParentID, out twb, out bfb, out topFlgWleftFlg, out topFlgWrightFlg, out bot, out botParentID);
            return LorvaraCellBeamCrossSectionResourceManager.GetSection(bot, botParentID);
        }
        public static LorvaraCellBeamUCrossSecResourceData GetTopSectionParent(this LorvaraSingleBeamModel model)
        {
            double tf, tw, bf, tfb, twb, bfb, topFlgWleftFlg, topFlgWrightFlg;
            LorvaraCrossSectionType top, bot;
            int topParentID;
            int botParentID;
            ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).GetSecDim(out tf, out tw, out bf, out tfb, out top, out topParentID, out twb, out bfb, out topFlgWleftFlg, out topFlgWrightFlg, out bot, out botParentID);
            return LorvaraCellBeamCrossSectionResourceManager.GetSection(top, topParentID);
        }
        /// <summary>
        /// Returns LoadCome No, If LoadCase is not null otherwise returns the same Index
        /// </summary>
        /// <param name="loadCombIndex"></param>
        /// <returns></returns>
        public static int GetLoadCombNo(this LorvaraSingleBeamModel model, int loadCombIndex)
        {
            // A negative index passes through unchanged, so -1 stays -1. Otherwise the index
            // selects a load case and that case's combination number is returned. Example: index 0
            // holding combination number 3 gives 3.
            if (loadCombIndex < 0)
            {
                return loadCombIndex;
            }
            return ((LorvaraLoadCombination)(model.LoadCases[loadCombIndex]).LoadCombination).No;
        }

        /// <summary>
        /// Returns true if a deck beam and deck voids are filled
        /// </summary>
        /// <returns></returns>
        public static bool DeckVoidsFilled(this LorvaraSingleBeamModel model)
        {
            // IsDeckSlab reads SlabDetails directly, so slab details must be set before this call.
            return model.IsDeckSlab() &&
                model.GetDeckSlab().DeckVoidsFilled;
        }

        #endregion

        #region LorvaraObjectBase Extension Functions

        public static LorvaraCellBeamWorkingScope WorkingScope
        {
            // Reads the static working scope from LorvaraCellBeamVersion. The same scope decides
            // IsConcreteInfillWidthReadonly.
            get { return LorvaraCellBeamVersion.WorkingScope; }
        }

        /// <summary>
        /// Get beam type as string
        /// </summary>
        public static void GetBeamType(this LorvaraSingleBeamModel model, out string btype, out string st, out string bt, out string stt, out string stb)
        {
            // All outputs start empty. For an uncut section only bt is filled, and the method
            // returns before any section names are built.
            btype = "";
            st = "";
            bt = "";
            stt = "";
            stb = "";
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();

            LorvaraCellBeamProfileCuttingType cType = profile.CuttingType;

            if (cType == LorvaraCellBeamProfileCuttingType.NONE)
            {
                bt = "NON STANDARD SECTION";
                return;
            }
            else
            {
                if (cType == LorvaraCellBeamProfileCuttingType.RIBBON_CUT)
                {
                    // For ribbon cut beams the label depends on the beam model type. Cut types
                    // other than NONE and RIBBON_CUT leave bt empty at this point.
                    bt = model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA ? "FENVAVIA" : "RIBBON CUT";
                }
            }

            // Geometry overrides the cut label: curved, mono tapered, and doubly tapered or
            // bi-curved profiles each replace bt. Prismatic beams keep the cut label.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                bt = "CURVED BEAM";
            }
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED)
            {
                bt = "MONO TAPER";
            }
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                bt = "DOUBLE TAPER";
            }
            stt = LorvaraStringEnum.GetStringValue(profile.GetTopSecType());
            // The section name is inserted before the first space of the type text, or appended
            // when the text has no space. Example: type text "A B" with name "N" gives "A N B",
            // and type text "A" gives "A N".
            stt = stt.Contains(" ") ? (stt.Insert(stt.IndexOf(" "), " " + profile.GetTopSecName())) : (stt + " " + profile.GetTopSecName());
            stb = LorvaraStringEnum.GetStringValue(profile.GetBotSecType());
            stb = stb.Contains(" ") ? (stb.Insert(stb.IndexOf(" "), " " + profile.GetBotSecName())) : (stb + " " + profile.GetBotSecName());
            st = "Top: " + stt + "  Btm: " + stb;
            btype = bt + " - " + st;

            // Curved beams append the radius in metres with two decimals, for example " : R=25.00
            // m".
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                double r = LorvaraUnitConverter.MMToM(model.GetCurvedRadius(), 2);
                btype += " : R=" + string.Format("{0:0.00} m", r);
            }
        }

        /// <summary>
        /// Returns the beam type in the front end as string. This is what should be used
        /// for the client in most places.
        /// </summary>
        public static void GetBeamType2(this LorvaraSingleBeamModel model, ref string btype1, ref string btype2, ref string st, ref string bt, ref string stt, ref string stb)
        {
            // Unlike GetBeamType, the outputs are ref parameters, so any not assigned keep the
            // caller's values; btype1 is untouched for uncut sections. Cut types other than NONE
            // and RIBBON_CUT throw.
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();

            LorvaraCellBeamProfileCuttingType cType = profile.CuttingType;

            if (cType == LorvaraCellBeamProfileCuttingType.NONE)
            {
                bt = "NON STANDARD SECTION";
            }
            else if (cType == LorvaraCellBeamProfileCuttingType.RIBBON_CUT)
            {
                bt = model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA ? "FENVAVIA" : "RIBBON CUT";
            }
            else
            {
                throw new NotSupportedException();
            }

            // As in GetBeamType, curved and tapered geometry replace the cut label, here as a
            // single else-if chain.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                bt = "CURVED BEAM";
            }
            else if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED)
            {
                bt = "MONO TAPER";
            }
            else if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                bt = "DOUBLE TAPER";
            }

            // Uncut sections get the fixed label again and empty section texts, and btype2 takes
            // the label alone.
            if (cType == LorvaraCellBeamProfileCuttingType.NONE)
            {
                bt = "NON STANDARD SECTION";
                st = "";
                stt = "";
                stb = "";
                btype2 = bt;
            }
            else
            {
                LorvaraCellBeamUCrossSec topR = profile.GetTopSec();
                LorvaraCellBeamUCrossSec botR = profile.GetBotSec();
                stt = LorvaraStringEnum.GetStringValue(profile.GetTopSecType()) + " " + profile.GetTopSecName();
                stb = LorvaraStringEnum.GetStringValue(profile.GetBotSecType()) + botR.Name;
                string mass = string.Format("{0:0.#}", model.GetStandardMass());
                SteelGrade grade1 = profile.TopSecGradeType;
                SteelGrade grade2 = profile.BotSecGradeType;
                st = "Top: " + stt + "  Btm: " + stb;
                string g;
                // The grade text is a single grade when top and bottom match, and top/bottom
                // otherwise.
                if (grade2 == grade1)
                {
                    g = grade1.ToString();
                }
                else
                {
                    g = grade1 + "/" + grade2;
                }
                // The label is FENVAVIA for FENVAVIA beams, ACB when the top and bottom flange widths
                // differ, and CB otherwise.
                string cb = model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA ? " FENVAVIA " : profile.GetTopSecWidth() != profile.GetBotSecWidth() ? " ACB " : " CB ";
                string topBeM = model.getBeamWidth(true);
                string botBeM = model.getBeamWidth(false);
                // The total depth is the sum of the left tee depths. Convert.ToInt32 rounds halves
                // to even, so 600.5 gives 600.
                double d = profile.TopTeeLeftDepth + profile.BotTeeLeftDepth;
                // Example: depth 600, widths "210" and "210", mass "60.5", label CB and grade G
                // give "600x210/210x60.5 CB G". btype2 then puts a beam-type word and " - " in
                // front of it.
                string shortName = Convert.ToInt32(d) + "x" + topBeM + "/" + botBeM + "x" + mass + cb + g;
                btype1 = bt + " - " + st;
                btype2 = (model.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA ? "FENVAVIA" : "Dalrezo") + " - " + shortName;
            }

            // Curved beams append the radius in metres to both texts.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                double r = model.GetCurvedRadius();
                r = LorvaraUnitConverter.MMToM(r, 2);
                btype1 += string.Format(" : R= {0:0.00} m", r);
                btype2 += string.Format(" : R= {0:0.00} m", r);
            }
        }

        /// <summary>
        /// Returns top and bottom Section Width as a string with a fixed length without any spaces in it.
        /// This function is to be used to display Assumed Depth of Beam
        /// </summary>
        /// <param name="top"></param>
        /// <returns></returns>
        public static string getBeamWidth(this LorvaraSingleBeamModel model, bool top)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();

            LorvaraCellBeamProfileCuttingType cType = profile.CuttingType;
            LorvaraCrossSectionType cellBeamType;
            double cellBeamWidth;
            string profileName;

            if (top)
            {
                cellBeamType = profile.GetTopSecType();
                cellBeamWidth = profile.GetTopSecWidth();
                profileName = profile.GetTopSecName();
            }
            else
            {
                cellBeamType = profile.GetBotSecType();
                cellBeamWidth = profile.GetBotSecWidth();
                profileName = profile.GetBotSecName();
            }

            // For a ribbon cut universal beam, the width text is the second 'x'-separated part of
            // the section name. Otherwise the width is truncated to an integer, so 210.9 gives
            // "210".
            if (cType == LorvaraCellBeamProfileCuttingType.RIBBON_CUT &&
                cellBeamType == (cellBeamType & LorvaraCrossSectionType.UNIVERSAL_BEAM))
            {
                return profileName.Split('x')[1];
            }
            return ((int)(cellBeamWidth)).ToString();
        }

        /// <summary>
        /// Return the profile interface of beam
        /// </summary>
        public static LorvaraCellBeamSingleSegmentGeometryProfileController GetProfile(this LorvaraSingleBeamModel model)
        {
            // Every profile accessor below casts GeometryProfile to the single segment controller,
            // so any other profile type throws InvalidCastException.
            return (LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile;
        }

        public static LorvaraCellBeamProfileCuttingType CuttingType(this LorvaraSingleBeamModel model)
        {
            return ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).CuttingType;
        }

        public static double GetMeanSurfaceArea(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = (LorvaraCellBeamSingleSegmentGeometryProfileController)(model.CellBeam.GeometryProfile);
            double density = LorvaraDesignCodeBase.GetCode(model.DesignCode, model.ECAnnexType).SteelDensity;
            // Surface areas depend on the code's steel density, as the mass does.
            return profile.GetMeanSurfaceArea(density);
        }

        public static double GetTotalSurfaceArea(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = (LorvaraCellBeamSingleSegmentGeometryProfileController)(model.CellBeam.GeometryProfile);
            double density = LorvaraDesignCodeBase.GetCode(model.DesignCode, model.ECAnnexType).SteelDensity;
            return profile.GetSurfaceArea(density);
        }
        /// <summary>
        /// returns left post width
        /// </summary>
        public static double GetLeftEndWebPostWith(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetLeftEndWebPostWidth();
        }
        /// <summary>
        /// returns right post width
        /// </summary>
        public static double GeRightEndWebPostWith(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetRightEndWebPostWidth();
        }
        public static double GetCellSpacing(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().Spacing;
        }
        /// <summary>
        /// Static helpers that delegate to the default model data; they need no model.
        /// </summary>
        public static double GetMinSpacing(double diameter)
        {
            return LorvaraDefaultModelDataProvider.GetMinSpacing(diameter);
        }
        public static double GetMaxSpacing(LorvaraCellBeamSingleBeamModelType modelBeamType, LorvaraCellBeamProfileCuttingType cuttingType, double diameter)
        {
            return LorvaraDefaultModelDataProvider.GetMaxSpacing(modelBeamType, cuttingType, diameter);
        }
        public static SteelGrade GetTopGrade(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().TopSecGradeType;
        }
        /// <summary>
        /// returns bottom SectionGrade
        /// </summary>
        public static SteelGrade GetBotGrade(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().BotSecGradeType;
        }
        /// <summary>
        /// Functions to retrieve the depth on left and right of the beam
        /// </summary>
        /// <returns></returns>
        public static double GetLeftDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetLeftDepth();
        }
        /// <summary>
        /// Functions to retrieve the depth on left and right of the beam
        /// </summary>
        /// <returns></returns>
        public static double GetRightDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetRightDepth();
        }
        /// <summary>
        /// Functions to retrieve the depth on left and right of the beam
        /// </summary>
        /// <returns></returns>
        public static double GetTopLeftSecDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().TopTeeLeftDepth;
        }
        /// <summary>
        /// Functions to retrieve the depth on left and right of the beam
        /// </summary>
        /// <returns></returns>
        public static double GetBotLeftSecDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().BotTeeLeftDepth;
        }
        /// <summary>
        /// Functions to retrieve the depth on left and right of the beam
        /// </summary>
        /// <returns></returns>
        public static double GetTopRightSecDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().TopTeeRightDepth;
        }
        /// <summary>
        /// Functions to retrieve the depth on left and right of the beam
        /// </summary>
        /// <returns></returns>
        public static double GetBotRightSecDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().BotTeeRightDepth;
        }
        /// <summary>
        /// Retrieval of Top Section Dimensions 
        /// </summary>
        public static double GetTopSecWebThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetTopSecWebThk();
        }
        public static double GetBotSecWebThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetBotSecWebThk();
        }
        public static double GetTopSecFlangeThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetTopSecFlangeThk();
        }
        public static double GetBotSecFlangeThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetBotSecFlangeThk();
        }
        public static double GetTopSecRootRadius(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetTopSecRootRadius();
        }
        public static double GetBotSecRootRadius(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetBotSecRootRadius();
        }
        public static double GetTopSecWidth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetTopSecWidth();
        }
        public static double GetBotSecWidth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetBotSecWidth();
        }
        public static double GetBotWebSecThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetBotSecWebThk();
        }
        public static double GetBotFlangeArea(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            double t = profile.GetBotSecFlangeThk();
            double b = profile.GetBotSecWidth();
            // The flange area is thickness times width. Example: 15 × 200 = 3000.
            return (t * b);
        }
        public static double GetTopFlangeArea(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            double t = profile.GetTopSecFlangeThk();
            double b = profile.GetTopSecWidth();
            return (t * b);
        }
        /// <summary>
        /// Returns true if anyone of the model status is analyzed
        /// </summary>
        public static bool IsAnalysed(this LorvaraSingleBeamModel model)
        {
            // WarningsExist counts as analysed, so results that carry warnings are still reported.
            if (model.AnalysisStatus == LorvaraCellBeamModelAnalysisStatus.Analysed ||
                model.AnalysisStatus == LorvaraCellBeamModelAnalysisStatus.WarningsExist)
            {
                return true;
            }
            return false;
        }
        /// <summary>
        /// Returns true to indicate to print only input without output
        /// It uses the PrintingDetailed to determine whether or not to print input only
        /// </summary>
        public static bool PrintInputOnly(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            // An unanalysed model always prints input only, before any report setting is read.
            if (!model.IsAnalysed())
            {
                return true;
            }
            // When shared settings are active, they override the model's own report setting.
            if (sharedSettings.IsSharedSettings)
            {
                if (sharedSettings.ReportOption == LorvaraCellBeamReportingOptions.InputOnly)
                {
                    return true;
                }
                return false;
            }
            if (model.ReportSetting.ReportOption == LorvaraCellBeamReportingOptions.InputOnly)
            {
                return true;
            }
            return false;
        }

        public static bool PrintSummaryOutput(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                // Under shared settings, summary output also needs an analysed model. The model's
                // own setting is returned without that check.
                if (model.IsAnalysed() && sharedSettings.ReportOption == LorvaraCellBeamReportingOptions.SummaryOutput)
                {
                    return true;
                }
                return false;
            }
            if (model.ReportSetting.ReportOption == LorvaraCellBeamReportingOptions.SummaryOutput)
            {
                return true;
            }
            return false;
        }

        public static bool PrintBeamSummaryOutput(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                // Beam summary does not depend on the analysis status in either path.
                if (sharedSettings.ReportOption == LorvaraCellBeamReportingOptions.BeamSummary)

                {
                    return true;
                }
                return false;
            }
            if (model.ReportSetting.ReportOption == LorvaraCellBeamReportingOptions.BeamSummary)
            {
                return true;
            }
            return false;
        }

        public static bool PrintFullOutput(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                // Full output follows the same pattern as summary output: the analysis is required
                // only under shared settings.
                if (model.IsAnalysed() && sharedSettings.ReportOption == LorvaraCellBeamReportingOptions.FullOutput)
                {
                    return true;
                }
                return false;
            }
            if (model.ReportSetting.ReportOption == LorvaraCellBeamReportingOptions.FullOutput)
            {
                return true;
            }
            return false;
        }

        public static bool IncludeBeamElevationGraphic(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            // The graphics flags simply come from whichever settings are active.
            if (sharedSettings.IsSharedSettings)
            {
                if (sharedSettings.IncludeBeamElevationGraphic)
                {
                    return true;
                }
                return false;
            }
            return model.ReportSetting.IncludeBeamElevationGraphic;
        }

        public static bool IncludeGAGraphic(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                if (sharedSettings.IncludeGAGraphic)
                {
                    return true;
                }
                return false;
            }
            return model.ReportSetting.IncludeGAGraphic;
        }

        public static bool IncludeCrossSecGraphic(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                if (sharedSettings.IncludeCrossSecGraphic)
                {
                    return true;
                }
                return false;
            }
            return model.ReportSetting.IncludeCrossSecGraphic;
        }

        public static bool IncludeShearConnectorArrangement(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                // Under shared settings the arrangement is included only for one specific stud
                // type on an analysed composite beam. The model's own flag is returned as stored.
                if (sharedSettings.IncludeShearConnectorArrangement &&
                    model.GetStud().Type == LorvaraStudType.Halfen &&
                    model.IsAnalysed() &&
                    model.IsCompositeConstruction())
                {
                    return true;
                }
                return false;
            }
            return model.ReportSetting.IncludeShearConnectorArrangement;
        }

        public static bool IncludeBendingDiagram(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                // The diagram flags come straight from the shared settings when active, and from
                // the model's settings otherwise.
                return sharedSettings.IncludeBendingDiagram;
            }
            return model.ReportSetting.IncludeBendingDiagram;
        }

        public static bool IncludeShearDiagram(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                return sharedSettings.IncludeShearDiagram;
            }
            return model.ReportSetting.IncludeShearDiagram;
        }

        public static bool IncludeAxialDiagram(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                return sharedSettings.IncludeAxialDiagram;
            }
            return model.ReportSetting.IncludeAxialDiagram;
        }

        public static bool IncludeDefDiagram(this LorvaraSingleBeamModel model, LorvaraCellBeamModelReportSharedSettings sharedSettings)
        {
            if (sharedSettings.IsSharedSettings)
            {
                return sharedSettings.IncludeDefDiagram;
            }
            return model.ReportSetting.IncludeDefDiagram;
        }

        public static LorvaraSlabType GetSlabType(this LorvaraSingleBeamModel model)
        {
            if (model.SlabDetails != null)
            {
                return model.SlabDetails.SlabType;
            }
            // With no slab details this returns (LorvaraSlabType)(-1), which matches none of the
            // named slab types.
            return (LorvaraSlabType)(-1);
        }
        public static bool IsDeckSlab(this LorvaraSingleBeamModel model)
        {
            // IsDeckSlab, IsSolidSlab, IsPrecastSlab and IsNoSlab read SlabDetails without a null
            // check, unlike GetSlabType and IsConSlab.
            if (model.SlabDetails.SlabType == LorvaraSlabType.Deck)
            {
                return true;
            }
            return false;
        }
        public static bool IsSolidSlab(this LorvaraSingleBeamModel model)
        {
            if (model.SlabDetails.SlabType == LorvaraSlabType.Solid)
            {
                return true;
            }
            return false;
        }
        public static bool IsPrecastSlab(this LorvaraSingleBeamModel model)
        {
            // Precast here includes hollowcore. That wider meaning carries into every caller, such
            // as the 250 unit-depth limit and the ponding rule.
            if (model.SlabDetails.SlabType == LorvaraSlabType.Precast ||
                model.SlabDetails.SlabType == LorvaraSlabType.HollowCore)
            {
                return true;
            }
            return false;
        }
        public static bool IsNoSlab(this LorvaraSingleBeamModel model)
        {
            if (model.SlabDetails.SlabType == LorvaraSlabType.NoSlab)
            {
                return true;
            }
            return false;
        }
        public static bool IsConSlab(this LorvaraSingleBeamModel model)
        {
            // Any slab derived from LorvaraConcreteSlabBase counts. Null gives false.
            if (model.SlabDetails != null &&
                model.SlabDetails is LorvaraConcreteSlabBase)
            {
                return true;
            }
            return false;
        }
        public static LorvaraPointLoad[] GetPointLoads(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.GetAppliedPointLoads();
        }
        public static LorvaraDistributedLoad[] GetDistributedLoad(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.GetAppliedDistributedLoads();
        }
        public static LorvaraCollectionBase<LorvaraTransverseBeam> GetTransverseBeams(this LorvaraSingleBeamModel model)
        {
            return model.TransverseBeams;
        }
        public static LorvaraConcreteSlabBase GetConcreteSlab(this LorvaraSingleBeamModel model)
        {
            // NoSlab throws NotSupportedException. Any other slab is cast to the concrete base,
            // which throws InvalidCastException if the object is not one.
            if (model.SlabDetails.SlabType == LorvaraSlabType.NoSlab)
            {
                throw new NotSupportedException();
            }
            return (LorvaraConcreteSlabBase)model.SlabDetails;
        }
        /// <summary>
        /// This is not an extension method, so it is called as a static method with the model.
        /// Slabs that are not decks give an empty string.
        /// </summary>
        public static string DeckName(LorvaraSingleBeamModel model)
        {
            if (model.SlabDetails.SlabType == LorvaraSlabType.Deck)
            {
                return ((LorvaraConcreteDeckingSlab)(model.SlabDetails)).Deck.Name;
            }
            return "";
        }
        public static LorvaraConcreteDeckingSlab GetDeckSlab(this LorvaraSingleBeamModel model)
        {
            // Throws for any slab that is not a deck, so callers such as IsReentrantDeck depend on
            // a slab type check made first.
            if (model.SlabDetails.SlabType == LorvaraSlabType.Deck)
            {
                return ((LorvaraConcreteDeckingSlab)model.SlabDetails);
            }
            throw new NotSupportedException();
        }
        public static double GetTroughSpacing(this LorvaraSingleBeamModel model)
        {
            // Uses GetSlabType, so null slab details give -1 instead of throwing.
            if (model.GetSlabType() == LorvaraSlabType.Deck)
            {
                return model.GetDeckSlab().Deck.TroughSpacing;
            }
            return -1;
        }
        public static LorvaraPUConcreteSlab GetPcuSlab(this LorvaraSingleBeamModel model)
        {
            if (model.IsPrecastSlab())
            {
                return ((LorvaraPUConcreteSlab)model.SlabDetails);
            }
            throw new NotSupportedException();
        }
        public static LorvaraHollowCorePUConcreteSlab GetHolowCoreSlab(this LorvaraSingleBeamModel model)
        {
            // Callers in this file check for HollowCore before calling this.
            if (model.IsPrecastSlab())
            {
                return ((LorvaraHollowCorePUConcreteSlab)model.SlabDetails);
            }
            throw new NotSupportedException();
        }
        public static double GetPcuModifiedWeightLoad(this LorvaraSingleBeamModel model, bool includeInsituCon)
        {
            double bfA = model.FloorSide1Spacing;
            double bfB = model.FloorSide2Spacing;

            // On each side, the first 500 mm, or the whole half spacing if that is smaller,
            // carries in-situ concrete at unit depth. The rest of the half spacing carries the
            // unit's own weight. The total is divided by the combined half spacings to give an
            // average.
            double mA = Math.Min(500, bfA / 2);
            double mB = Math.Min(500, bfB / 2);
            LorvaraPUConcreteSlab pcuSlab = ((LorvaraPUConcreteSlab)model.SlabDetails);
            double k = (!includeInsituCon) ? 0 : pcuSlab.GetInsituConcreteWeight(pcuSlab.UnitDepth) * mA;
            double k1 = (!includeInsituCon) ? 0 : pcuSlab.GetInsituConcreteWeight(pcuSlab.UnitDepth) * mB;
            // d is the width beyond the 500 mm strip. A negative d means the strip covers the
            // whole side, so only the in-situ part is counted.
            double d = (bfA / 2) - 500;
            double d1 = (bfB / 2) - 500;
            double W1;
            if (d < 0)
            {
                W1 = k;
            }
            else
            {
                double l = LorvaraUnitConverter.kNOverM2ToNOverMM2(pcuSlab.UnitWeight, -1);
                W1 = l * d + k;
            }
            double W2;
            if (d1 < 0)
            {
                W2 = k1;
            }
            else
            {
                double l = LorvaraUnitConverter.kNOverM2ToNOverMM2(pcuSlab.UnitWeight, -1);
                W2 = l * d1 + k1;
            }
            // Example: spacings of 6000 on both sides give 500 mm strips and 2500 of remaining
            // width each, so the result is 2 × (2500 × l + 500 × c) / 6000, where l is the unit
            // weight and c the in-situ weight. Without in-situ concrete, c is 0.
            return (W1 + W2) / (bfA / 2 + bfB / 2);
        }
        public static LorvaraStudArrangement GetStud(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.StudArrangement;
        }
        public static bool IsBeamPropped(this LorvaraSingleBeamModel model)
        {
            // Returns the raw stored flag, unlike UseBeamAsPropped, which also applies
            // CanPropBeam.
            return model.CellBeam.Propped;
        }
        public static bool IsDeckPropped(this LorvaraSingleBeamModel model)
        {
            // Returns the raw deck flag, unlike UseDeckAsPropped, which also applies CanPropDeck.
            return model.SlabDetails.SlabType == LorvaraSlabType.Deck && ((LorvaraConcreteDeckingSlab)model.SlabDetails).ProppedDeck;
        }
        public static int GetWebOpeningCount(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().Openings.Count;
        }
        public static bool HasInfillStiff(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            // The index must lie within Openings, or the list indexer throws.
            return model.GetProfile().Openings[webOpeningIndex].HasInfillStiff();
        }
        public static bool HasInfillStiff(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            int count = profile.Openings.Count;
            for (int i = 0; i < count; i++)
            {
                if (profile.Openings[i].HasInfillStiff())
                {
                    return true;
                }
            }
            return false;
        }
        public static LorvaraCellBeamCircularWebOpeningStiffType GetInfilType(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            LorvaraCellBeamCircularWebOpeningStiffType type;
            // The profile reports the stiffener type through an out parameter.
            model.GetProfile().GetWebOpeningStiff(webOpeningIndex, out type);
            return type;
        }
        public static bool HasHorizStiff(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            return model.GetProfile().Openings[webOpeningIndex].HasHorizStiff();
        }
        public static bool HasHorizStiff(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            int count = model.GetWebOpeningCount();
            for (int i = 0; i < count; i++)
            {
                if (profile.Openings[i].HasHorizStiff())
                {
                    return true;
                }
            }
            return false;
        }
        public static void GetHorizStiff(this LorvaraSingleBeamModel model, int webOpeningIndex, out int topAppliedSides, out int btmAppliedSides, out string topPlate, out string btmPlate)
        {
            model.GetProfile().GetHorizStiff(webOpeningIndex, out topAppliedSides, out btmAppliedSides, out topPlate, out btmPlate);
        }
        public static bool HasRingStiff(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            return model.GetProfile().Openings[webOpeningIndex].HasRingStiff();
        }
        public static bool HasRingStiff(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            int count = profile.Openings.Count;
            for (int i = 0; i < count; i++)
            {
                if (profile.Openings[i].HasRingStiff())
                {
                    return true;
                }
            }
            return false;
        }
        public static double GetRingStiffWidth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().RingStiffWidth;
        }
        public static double GetRingStiffThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().RingStiffThk;
        }
        public static double GetInfilStiffThk(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().InfilStiffThk;
        }
        /// <summary>
        /// Convenient function to check if a web opening is elongated
        /// </summary>
        public static bool IsElongated(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            // Both plain and rounded elongated openings count as elongated.
            return (profile.Openings[webOpeningIndex].Type == LorvaraWebOpeningType.Elongated ||
                    profile.Openings[webOpeningIndex].Type == LorvaraWebOpeningType.Elongated_Rounded);
        }
        /// <summary>
        /// This function returns true if one or more of the web opening is an elongated web opening
        /// </summary>
        public static bool HasElongated(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            int profilecount = profile.Openings.Count;
            for (int i = 0; i < profilecount; i++)
            {
                if (model.IsElongated(i))
                {
                    return true;
                }
            }
            return false;
        }

        public static List<int> GetAutoInfillsOpenings(this LorvaraSingleBeamModel model)
        {
            List<int> webOpeningsRequireInfills = new List<int>();

            LorvaraPointLoad[] pointLoads = model.CellBeam.GetAppliedPointLoads();
            int numPointLoads = pointLoads.Length;
            int numTrsBeams = model.TransverseBeams.Count;
            LorvaraCellBeamSingleSegmentGeometryProfileController geoProfile = model.CellBeam.GeometryProfile as LorvaraCellBeamSingleSegmentGeometryProfileController;
            double[] xi_p = new double[0];
            double[] xi_s = new double[0];
            double[] d_Q = new double[0];
            double[] d_R = new double[0];
            double[] d_I = new double[0];
            // CalcMiscData fills the position arrays. In d_R, the centre of opening i, measured
            // from the left, is at index i + 1.
            geoProfile.CalcMiscData(ref xi_p, ref xi_s, ref d_Q, ref d_R, ref d_I);
            int numWebs = geoProfile.GetWebOpeningCount();
            double diam = geoProfile.Diameter;
            double pitch = geoProfile.Spacing;
            // Nothing is marked when there are no transverse beams and no point loads, or when the
            // beam is not a cut-down beam.
            if ((numTrsBeams == 0 && numPointLoads == 0) || model.IsCutDownBeam() == false)
            {
                return webOpeningsRequireInfills;
            }
            for (int i = 0; i < numWebs; i++)
            {
                // Each opening has a zone around its centre with half-width min(pitch / 2,
                // diameter / 2 + 50). Example: pitch 600 and diameter 400 give min(300, 250) =
                // 250, so a centre at 3000 gives a zone from 2750 to 3250.
                double zoneLeft = d_R[i + 1] - Math.Min(pitch / 2.0, diam / 2.0 + 50.0);
                double zoneRight = d_R[i + 1] + Math.Min(pitch / 2.0, diam / 2.0 + 50.0);
                double xc = d_R[i + 1];
                LorvaraCellBeamWebOpeningBase opening = geoProfile.Openings[i];
                if (opening.Type == LorvaraWebOpeningType.Circular)
                {
                    for (int j = 0; j < numTrsBeams; j++)
                    {
                        LorvaraTransverseBeam secBeam = model.TransverseBeams[j];
                        // A transverse beam inside the zone, on either side of the centre, marks
                        // the opening FILLED on the profile. The two zone ends themselves are
                        // excluded.
                        if ((secBeam.Location > zoneLeft && secBeam.Location <= xc) ||
                            (secBeam.Location >= xc && secBeam.Location < zoneRight))
                        {
                            geoProfile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.FILLED, true);
                        }
                    }

                    for (int j = 0; j < numPointLoads; j++)
                    {
                        // Only loads of type Point are considered.
                        if (pointLoads[j].LoadType != LorvaraLoadType.Point)
                        {
                            continue;
                        }
                        if (pointLoads[j].Location > zoneLeft && pointLoads[j].Location < zoneRight)
                        {
                            // The limit is 15% of the shear yielding resistance of the top tee
                            // web. That resistance uses the top section's py, its web thickness,
                            // and the tee depth above the opening, which is the depth at the
                            // opening minus the radius.
                            double b = geoProfile.GetTopSecPy();
                            double zx = geoProfile.GetTopDepthAt(opening.DistanceFromLeft);
                            double tw = geoProfile.GetTopSecWebThk();
                            double vc = LorvaraBS5950.Instance.ShearYieldingResistance(b, tw, zx - diam / 2.0);
                            // Openings with neither a ring nor a horizontal stiffener get only 90%
                            // of that resistance.
                            if (!opening.HasRingStiff())
                            {
                                if (!opening.HasHorizStiff())
                                {
                                    vc *= 0.9;
                                }
                            }

                            double lim = 0.15 * vc;

                            double point = pointLoads[j].Value;
                            // Later point loads in the same zone are added in, so the first
                            // in-zone load compares the zone total with the limit. Example: loads
                            // of 30 and 40 in the zone with a limit of 60 give 70, and the opening
                            // is filled.
                            for (int k = j + 1; k < numPointLoads; k++)
                            {
                                if (pointLoads[k].LoadType == LorvaraLoadType.Point &&
                                    pointLoads[k].Location > zoneLeft &&
                                    pointLoads[k].Location < zoneRight)
                                {
                                    point += pointLoads[k].Value;
                                }
                            }

                            if (point > lim)
                            {
                                // The marking is made on the profile itself, so calling this
                                // method changes the model.
                                geoProfile.SetWebOpeningStiff(i, LorvaraCellBeamCircularWebOpeningStiffType.FILLED, true);
                            }
                        }
                    }

                }
            }
            return webOpeningsRequireInfills;
        }
        /// <summary>
        /// This function returns true if the beam is a castellated cut down beam
        /// </summary>
        public static bool IsCutDownBeam(this LorvaraSingleBeamModel model)
        {
            // A ribbon cut beam is cut down when the shallower end of each tee is at most half its
            // parent section depth. Example: parent depth 600, top tee depths 280 and 300, and
            // bottom 290 and 295 give 280 ≤ 300 and 290 ≤ 300, so true.
            if (model.GetProfile().CuttingType == LorvaraCellBeamProfileCuttingType.RIBBON_CUT)
            {
                double tl = Math.Min(model.GetTopLeftSecDepth(), model.GetTopRightSecDepth());
                double bt = Math.Min(model.GetBotLeftSecDepth(), model.GetBotRightSecDepth());
                if (tl <= (model.GetTopSectionParent().DepthOfSection / 2) && bt <= (model.GetBotSectionParent().DepthOfSection / 2))
                {
                    return true;
                }
            }
            return false;
        }
        public static LorvaraWebOpeningType GetElongatedType(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            // Asking for the elongated type of an opening that is not elongated throws.
            if (!model.IsElongated(webOpeningIndex))
            {
                throw new NotSupportedException();
            }
            return model.GetProfile().Openings[webOpeningIndex].Type;
        }
        public static LorvaraWebOpeningType GetOpeningType(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            return model.GetProfile().Openings[webOpeningIndex].Type;
        }
        /// <summary>
        /// Convenient function to check if it is a circular web opening
        /// </summary>
        public static bool IsCircular(this LorvaraSingleBeamModel model, int webOpeningIndex)
        {
            return (model.GetProfile().Openings[webOpeningIndex].Type == LorvaraWebOpeningType.Circular);
        }
        public static double GetCurvedRadius(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            // Profiles that are not curved give 0 for the radius, the rise and the span.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                return ((LorvaraCellBeamCurvedGeometryProfileController)profile).Radius;
            }
            return 0.0;
        }
        public static double GetCurvedRise1(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                return ((LorvaraCellBeamCurvedGeometryProfileController)profile).GetCurvedRise1();
            }
            return 0.0;
        }
        public static double GetCurvedSpan1(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                return ((LorvaraCellBeamCurvedGeometryProfileController)profile).GetCurvedSpan1();
            }
            return 0.0;
        }
        public static double GetSupportOffset(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().SupportOffset;
        }
        public static double GetWebOpeningProjecttionDisFromLeft(this LorvaraSingleBeamModel model, int i)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            double[] xi_p = new double[0];
            double[] xi_s = new double[0];
            double[] d_Q = new double[0];
            double[] d_R = new double[0];
            double[] d_I = new double[0];
            profile.CalcMiscData(ref xi_p, ref xi_s, ref d_Q, ref d_R, ref d_I);
            // Returns entry i of d_R. As in GetAutoInfillsOpenings, the centre of opening k sits
            // at index k + 1.
            return d_R[i];
        }
        public static LorvaraBeamRestraints GetRestraint(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.Restraints;
        }
        public static bool IsFullRestrainted(this LorvaraSingleBeamModel model)
        {
            // Full restraint needs the axial, bottom and top restraints all to be FullRestraint.
            return (model.CellBeam.Restraints.AxialType == LorvaraBeamRestraintType.FullRestraint &&
                    model.CellBeam.Restraints.BottomType == LorvaraBeamRestraintType.FullRestraint &&
                    model.CellBeam.Restraints.TopType == LorvaraBeamRestraintType.FullRestraint);
        }
        public static bool IsTopRestrainted(this LorvaraSingleBeamModel model)
        {
            return (model.CellBeam.Restraints.TopType == LorvaraBeamRestraintType.FullRestraint);
        }
        public static bool AxialForceAtSupportExist(this LorvaraSingleBeamModel model, int loadComb)
        {
            double Fy_0 = model.CellBeam.HorizForce_construction.Value, Fy_dead = model.CellBeam.HorizForce_dead.Value, Fy_live = model.CellBeam.HorizForce_live.Value, Fy_normSnow = model.CellBeam.HorizForce_NoramlSnow.Value, Fy_exSnow = model.CellBeam.HorizForce_ExSnow.Value, Fy_superdead = model.CellBeam.HorizForce_superdead.Value, Fy_winddwon = model.CellBeam.HorizForce_winddown.Value, Fy_windup = model.CellBeam.HorizForce_windup.Value;
            // loadComb is an index into LoadCases, not a combination number.
            LorvaraLoadCombination comb = (LorvaraLoadCombination)model.LoadCases[loadComb].LoadCombination;
            double gfLive = comb.SafetyPartialLiveFactor, gfDead = comb.SafetyPartialDeadFactor, gfPartialLive = comb.SafetyPartialLiveFactor, gfNormSnow = comb.SafetyPartialNormalSnowFactor, gfExSnow = comb.SafetyPartialExceptionalSnowFactor, gfSuperDead = comb.SafetyPartialSuperDeadFactor, gfWindDown = comb.SafetyPartialWindDownFactor, gfWindUp = comb.SafetyPartialWindUpFactor;

            // Each horizontal support force is multiplied by a factor from the combination, and
            // the products are summed. Only an exact zero total returns false, so forces that
            // cancel each other also give false.
            if ((Fy_0 * gfLive) + (Fy_dead * gfDead) + (Fy_live * gfPartialLive) + (Fy_normSnow * gfNormSnow) + (Fy_exSnow * gfExSnow) + (Fy_superdead * gfSuperDead) + (Fy_winddwon * gfWindDown) + (Fy_windup * gfWindUp) == 0)
            {
                return false;
            }
            return true;
        }
        public static double GetSpan(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.Span;
        }
        public static double GetLength(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.GeometryProfile.Length;
        }
        public static double GetFloorSide1Spacing(this LorvaraSingleBeamModel model)
        {
            return model.FloorSide1Spacing;
        }
        public static double GetFloorSide2Spacing(this LorvaraSingleBeamModel model)
        {
            return model.FloorSide2Spacing;
        }
        public static double GetWebOpeningDia(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().Diameter;
        }
        public static double GetFirstWebOpeningDistanceToLeftSupport(this LorvaraSingleBeamModel model)
        {
            return (model.GetProfile().FirstWebOpeningDistanceToLeftSupport);
        }
        public static double GetLastWebOpeningDistanceToRightSupport(this LorvaraSingleBeamModel model)
        {
            return (model.GetProfile().LastWebOpeningDistanceToRightSupport);
        }
        public static bool IsRoofConstruction(this LorvaraSingleBeamModel model)
        {
            // Roof construction here means the NoSlab construction type.
            if (model.ConstructionType == LorvaraCellBeamConstructionType.NoSlab)
            {
                return true;
            }
            return false;
        }
        public static bool IsEdge(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.EdgeElement;
        }
        public static bool IsCantilever(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.Cantilever;
        }
        public static bool IsAutomateAvailable(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamProfileGeometryType pType = model.CellBeam.ProfileGeometryType;
            // Automation is offered only for prismatic and curved profiles that are not
            // cantilevers.
            switch (pType)
            {
                case LorvaraCellBeamProfileGeometryType.PRISMATIC:
                case LorvaraCellBeamProfileGeometryType.CURVED:
                    return !model.IsCantilever();
                default:
                    return false;
            }
        }
        public static bool IsTapered(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED)
            {
                return true;
            }
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                return true;
            }
            return false;
        }
        public static double GetBeamDepth(this LorvaraSingleBeamModel model)
        {
            return model.GetProfile().GetLeftDepth();
        }
        public static double GetFENVAVIABeamDepthX(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            // The FENVAVIA depth zone is measured from the top of the bottom flange.
            return profile.GetLeftDepth() - profile.GetBotSecFlangeThk();
        }
        public static double GetFENVAVIAFlangeClearance(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            // Example: a bottom width of 400 and a top width of 200 give a clearance of 100 on
            // each side.
            return (profile.GetBotSecWidth() - profile.GetTopSecWidth()) / 2.0;
        }
        public static double GetBeamFilletsFlangesDepth(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            return profile.GetTopSecFlangeThk() + profile.GetTopSecRootRadius() + profile.GetBotSecFlangeThk() + profile.GetBotSecRootRadius();
        }
        /// <summary>
        /// Gets the Shallow and Deep Depth of a tapered beam
        /// </summary>
        public static void GetTaperedDepth(this LorvaraSingleBeamModel model, out double shallowDepth, out double deepDepth)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            shallowDepth = 0.0;
            deepDepth = 0.0;
            // Profiles that are not tapered leave both depths at 0.
            if (
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                ((LorvaraCellBeamTaperedGometryProfileController)profile).GetTaperedDepth(out shallowDepth, out deepDepth);
            }
        }
        public static double GetTopAngle(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            // Profiles that are not tapered report flange angles of 0.
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                return profile.CalcTopFlangeAngle();
            }
            return 0;
        }
        public static double GetBotAngle(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                return profile.CalcBottomFlangeAngle();
            }
            return 0;
        }
        public static bool IsSingleTaper(this LorvaraSingleBeamModel model)
        {
            if (model.GetProfile().ProfileGeometryType == LorvaraCellBeamProfileGeometryType.MONO_TAPERED)
            {
                return true;
            }
            return false;
        }
        public static bool IsDoubleTaper(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController profile = model.GetProfile();
            if (profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.DOUBLY_TAPERED ||
                profile.ProfileGeometryType == LorvaraCellBeamProfileGeometryType.BI_CURVED)
            {
                return true;
            }
            return false;
        }
        public static bool IsCurved(this LorvaraSingleBeamModel model)
        {
            if (model.GetProfile().ProfileGeometryType == LorvaraCellBeamProfileGeometryType.CURVED)
            {
                return true;
            }
            return false;
        }
        public static bool IsPresimatic(this LorvaraSingleBeamModel model)
        {
            if (model.GetProfile().ProfileGeometryType == LorvaraCellBeamProfileGeometryType.PRISMATIC)
            {
                return true;
            }
            return false;
        }
        public static bool IsAutomated(this LorvaraSingleBeamModel model)
        {
            return (model.CellBeam.AutomateOptions.AutomatedStatus);
        }
        public static double dLMin(this LorvaraSingleBeamModel model)
        {
            return model.MinDeadLoad;
        }
        public static bool UseMinDeadLoad(this LorvaraLoadCombination comb)
        {
            return comb.UseMinDeadLoad;
        }
        public static double[] Getxi_p(this LorvaraSingleBeamModel model)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController geoProfile = (LorvaraCellBeamSingleSegmentGeometryProfileController)(model.CellBeam.GeometryProfile);
            double[] xi_p = new double[0];
            double[] xi_s = new double[0];
            double[] d_Q = new double[0];
            double[] d_R = new double[0];
            double[] d_I = new double[0];
            geoProfile.CalcMiscData(ref xi_p, ref xi_s, ref d_Q, ref d_R, ref d_I);
            // Returns the d_R array from CalcMiscData, the same opening positions used by
            // GetAutoInfillsOpenings.
            return d_R;
        }
        public static bool IsPointBetweenEnds(this LorvaraSingleBeamModel model, double x)
        {
            LorvaraCellBeamSingleSegmentGeometryProfileController gm = (LorvaraCellBeamSingleSegmentGeometryProfileController)(model.CellBeam.GeometryProfile);
            double[] xi_p = new double[0];
            double[] xi_s = new double[0];
            double[] d_Q = new double[0];
            double[] d_R = new double[0];
            double[] d_I = new double[0];
            gm.CalcMiscData(ref xi_p, ref xi_s, ref d_Q, ref d_R, ref d_I);
            // x counts as between the ends when it lies within 1 of the range of d_R. Example: d_R
            // from 500 to 8500 accepts 8501 and rejects 8501.5.
            if (d_R.Max() + 1 >= x && d_R.Min() - 1 <= x)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Returns the precast bearing length from a PC beam model
        /// </summary>
        public static double GetPrecastBearingLength(this LorvaraSingleBeamModel model)
        {
            // Precast, hollowcore and deck slabs store their own bearing length. Other slabs use a
            // default for the beam model type.
            if (model.IsPrecastSlab()
                || model.IsDeckSlab())
            {
                return model.GetConcreteSlab().BearingLength;
            }
            return LorvaraDefaultModelDataProvider.GetDefaultBearingLength(model.ModelBeamType);
        }

        /// <summary>
        /// Returns the precast concrete infill width from a PC beam model
        /// </summary>
        public static double GetPrecastConcreteInfillWidth(this LorvaraSingleBeamModel model)
        {
            // The infill width applies only to cell or plate beams with hollowcore units; all
            // others give 0.
            if (model.GetSlabType() == LorvaraSlabType.HollowCore &&
                model.IsCellOrPlate())
            {
                return model.GetHolowCoreSlab().ConcreteInfillWidth;
            }
            return 0;
        }

        /// <summary>
        /// Returns the precast hollow core unit width from a PC beam model
        /// </summary>
        public static double GetPrecastHollowUnitWidth(this LorvaraSingleBeamModel model)
        {
            if (model.GetSlabType() == LorvaraSlabType.HollowCore)
            {
                return model.GetHolowCoreSlab().UnitBreadth;
            }
            return 0;
        }

        public static double GetPrecastUnitDepth(this LorvaraSingleBeamModel model)
        {
            if (model.IsPrecastSlab())
            {
                return model.GetPcuSlab().UnitDepth;
            }
            return 0;
        }

        public static double GetFloorEccentricity(this LorvaraSingleBeamModel model)
        {
            // A cell or plate beam's floor bears 50 mm inside its top flange. A FENVAVIA beam's floor
            // bears on the bottom flange by the bearing length. The eccentricity is half the
            // remaining width: for example, (300 - 50) / 2 = 125.
            return model.IsCellOrPlate() ? (model.GetTopSecWidth() - 50) / 2 : (model.GetBotSecWidth() - model.GetPrecastBearingLength()) / 2;
        }

        public static bool IsElongatedAllowed(this LorvaraSingleBeamModel model)
        {
            return IsElongatedAllowed(model.ModelBeamType, model.IsTapered(), model.IsCurved(), model.IsPrecastSlab());
        }

        public static bool IsMeshAllowed(this LorvaraSingleBeamModel model)
        {
            // A mesh is allowed whenever the in-situ concrete depth is non-zero. Non-concrete
            // slabs give 0 and are refused.
            return IsMeshAllowed(model.SlabDetails is LorvaraConcreteSlabBase ? ((LorvaraConcreteSlabBase)model.SlabDetails).Depth : 0);
        }

        public static bool IsTopFlangeAutoProvisionApplicable(this LorvaraSingleBeamModel model)
        {
            return IsTopFlangeAutoProvisionApplicable(model.ModelBeamType, model.IsPrecastSlab(), model.IsTopRestrainted(), model.IsEdge(), model.IsBothSidesPerpendicular());
        }

        public static bool IsTopFlangeAutoProvision(this LorvaraSingleBeamModel model)
        {
            return model.CellBeam.Restraints.TopFlangeAutoProvision;
        }

        public static double GetFullyRestrainedSpacingLength(this LorvaraSingleBeamModel model)
        {
            double topSecWidth = model.GetTopSecWidth();
            double side1Spacing = model.GetFloorSide1Spacing();
            double side2Spacing = model.GetFloorSide2Spacing();
            double cellSpacing = model.GetCellSpacing();
            double diameter = model.GetWebOpeningDia();
            double topSecWebThk = model.GetTopSecWebThk();
            double topSecFlangeThk = model.GetTopSecFlangeThk();
            double bearingLength = model.GetPrecastBearingLength();
            bool smallThickness = false;
            // The design strength uses the top grade and the thinner of the top flange and web.
            double py = model.GetDesignCode().CalcPy(model.GetTopGrade(), Math.Min(topSecFlangeThk, topSecWebThk), ref smallThickness);
            double deadLoad = 0.0;
            // The dead factor is the largest SafetyPartialDeadFactor among SrAbove combinations,
            // or 0 if there are none. GetLoadCombs must return a collection here.
            foreach (LorvaraLoadCombination comb in model.GetLoadCombs())//Determine Dead Load
            {
                if (comb.LimitState == LorvaraLimitState.SrAbove &&
                    comb.SafetyPartialDeadFactor > deadLoad)
                {
                    deadLoad = comb.SafetyPartialDeadFactor;
                }
            }
            // The factored dead load is the precast unit weight times that factor, so this method
            // needs a precast or hollowcore slab.
            double factoredDeadLoad = LorvaraUnitConverter.kNOverM2ToNOverMM2(model.GetPcuSlab().UnitWeight, -1) * deadLoad;
            return model.GetDesignCode().GetFullyRestrainedSpacingLength(topSecWidth, side1Spacing, side2Spacing, cellSpacing, diameter, topSecWebThk, factoredDeadLoad, py, bearingLength, null);
        }

        public static bool IsConcreteInfillWidthVisible(this LorvaraSingleBeamModel model)
        {
            return IsConcreteInfillWidthVisible(model.ModelBeamType, model.GetSlabType());
        }
        public static bool IsConcreteInfillWidthReadonly(this LorvaraSingleBeamModel model)
        {
            return IsConcreteInfillWidthReadonly();
        }

        public static bool IsCBXDataFrom3rdParty(this LorvaraSingleBeamModel model)
        {
            // Data counts as coming from a third party when GeneratedBy3Party is set, unless
            // DataSource equals the string value of one of the three listed sources.
            return model.GeneratedBy3Party
                && model.DataSource != LorvaraStringEnum.GetStringValue(LorvaraCellBeamDataSource.CellbeamXadded)
                && model.DataSource != LorvaraStringEnum.GetStringValue(LorvaraCellBeamDataSource.Diaphragm)
                && model.DataSource != LorvaraStringEnum.GetStringValue(LorvaraCellBeamDataSource.AddedArticulated);
        }

        public static bool IsCurvedRadiusLess35Depth(this LorvaraSingleBeamModel model)
        {
            // Profiles that are not curved have a radius of 0, so for them this is true whenever
            // the depth is positive. Example: a radius of 20000 and a depth of 600 give 20000 <
            // 21000, so true.
            return model.GetCurvedRadius() < 35 * model.GetBeamDepth();
        }

        public static bool IsPrecamberApplicable(this LorvaraSingleBeamModel model)
        {
            return !model.IsTapered() && !model.IsCantilever();
        }

        public static bool IsAntiCrackMesh(this LorvaraSingleBeamModel model)
        {
            // Anti-crack mesh applies to FENVAVIA beams and to cell beams with precast or
            // hollowcore slabs.
            return model.IsFENVAVIA() || model.IsPCUReinfApplicable();
        }

        public static bool IsMeshLocationApplicable(this LorvaraSingleBeamModel model)
        {
            return model.IsDeckSlab() && model.IsCompositeConstruction();
        }
        public static LorvaraMeshLocation GetMeshLocation(this LorvaraSingleBeamModel model)
        {
            // The mesh sits above the rib for every annex except Annex_Advance.
            return model.ECAnnexType != LorvaraECAnnexType.Annex_Advance ? LorvaraMeshLocation.ABOVE_RIB : LorvaraMeshLocation.BELOW_RIB;
        }

        public static bool IsPCUReinfApplicable(this LorvaraSingleBeamModel model)
        {
            return model.IsCellBeam() && model.IsPrecastSlab();
        }

        public static bool IsPCUReinfMeshApplicable(this LorvaraSingleBeamModel model)
        {
            // Mesh reinforcement excludes hollowcore units, while bar reinforcement in
            // IsPCUReinfBarShown does not.
            return model.IsPCUReinfApplicable() && model.GetPcuSlab().SlabType != LorvaraSlabType.HollowCore;
        }

        public static bool IsPCUReinfBarShown(this LorvaraSingleBeamModel model)
        {
            return model.IsPCUReinfApplicable() && model.GetPcuSlab().PCUReinfType == LorvaraPCUReinfType.PCUBars;
        }

        public static bool IsPCUReinfMeshShown(this LorvaraSingleBeamModel model)
        {
            return model.IsPCUReinfMeshApplicable() && model.GetPcuSlab().PCUReinfType == LorvaraPCUReinfType.PCUMeshandBar;
        }

        public static double GetPCUMeshArea(this LorvaraSingleBeamModel model)
        {
            if (!model.IsPrecastSlab())
            {
                throw new NotSupportedException();
            }
            return model.GetPcuSlab().PCUMeshArea.AsDouble();
        }

        public static LorvaraDesignCodeBase GetDesignCode(this LorvaraSingleBeamModel model)
        {
            // Any code other than BS5950 maps to the Eurocode instance for the model's annex.
            return model.DesignCode != LorvaraDesignCodeType.BS5950 ? (LorvaraDesignCodeBase)LorvaraEC.Instance(model.ECAnnexType) : LorvaraBS5950.Instance;
        }

        public static bool IsConcreteInfillWidthVisible(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraSlabType slabType)
        {
            // The infill width is shown only for cell beams with hollowcore slabs.
            return beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && slabType == LorvaraSlabType.HollowCore;
        }

        public static bool IsConcreteInfillWidthReadonly()
        {
            // This is editable only in the Lanvirio working scope.
            return !(LorvaraCellBeamVersion.WorkingScope == LorvaraCellBeamWorkingScope.Lanvirio);
        }

        public static bool IsTopFlangeAutoProvisionApplicable(LorvaraCellBeamSingleBeamModelType beamModelType, bool isPrecastSlab, bool topflangeRestrained, bool isEdge, bool isBothSidesPerpendicular)
        {
            // Example: a cell beam with precast units, an unrestrained top flange, not on an edge,
            // with both sides perpendicular, gives true. Changing any one of these gives false.
            return (beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && isPrecastSlab == true && topflangeRestrained == false && isEdge == false && isBothSidesPerpendicular == true);
        }

        public static bool IsMeshAllowed(double ConcDepth)
        {
            return (ConcDepth != 0);
        }

        public static bool IsElongatedAllowed(LorvaraCellBeamSingleBeamModelType beamModelType, bool IsTapered, bool IsCurved, bool IsPrecastSlab)
        {
            // Elongated openings are refused on tapered or curved profiles, and on cell beams with
            // precast or hollowcore units. A plate beam with precast units may have them.
            return (!IsTapered && !IsCurved && !(beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && IsPrecastSlab == true));
        }

        /// <summary>
        /// Bar centres are read-only for cell beams with hollowcore slabs, the same case in which
        /// the infill width is shown.
        /// </summary>
        public static bool IsInsituBarCentresReadOnly(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraSlabType slabType)
        {
            return (beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && slabType == LorvaraSlabType.HollowCore);
        }

        public static bool IsDirectLoadAdditionAllowed(LorvaraCellBeamSingleBeamModelType beamModelType)
        {
            return (beamModelType == LorvaraCellBeamSingleBeamModelType.FENVAVIA);
        }

        public static bool IsTorsionApplicableForConstructionBalancedLoading(bool isTorsionApplicable, bool hasTorqueDirectLoad)
        {
            return isTorsionApplicable && hasTorqueDirectLoad;
        }

        public static bool IsTorsionApplicable(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraSlabType slabType, LorvaraCompsiteActionType compsiteActionType, bool hasSide1SecBeams, bool hasSide2SecBeams, bool side1Perpendicular, bool side2Perpendicular, bool useBeamAsPropped, bool hasTorqueDirectLoad, bool topflangeRestrained, bool isConstructionStage, bool isEdge)
        {
            // Cell and plate beams are candidates only with precast or hollowcore units, and then
            // only when they are not edge beams.
            if (beamModelType.IsCellOrPlate() &&
                slabType != LorvaraSlabType.HollowCore &&
                slabType != LorvaraSlabType.Precast)
            {
                return false;
            }

            if (beamModelType.IsCellOrPlate() &&
                (slabType == LorvaraSlabType.HollowCore ||
                slabType == LorvaraSlabType.Precast) &&
                isEdge)
            {
                return false;
            }

            // With a fully restrained top flange, torsion is not considered at any stage.
            if (topflangeRestrained)
            {
                return false;
            }

            // Without a perpendicular floor on either side, only a direct torque load can bring
            // torsion in.
            if (!side1Perpendicular &&
                !side2Perpendicular &&
                !hasTorqueDirectLoad)
            {
                return false;
            }

            // At construction stage, propped beams and models with no slab are excluded.
            if (isConstructionStage &&
                (useBeamAsPropped ||
                slabType == LorvaraSlabType.NoSlab))
            {
                return false;
            }

            // Outside construction stage, only models with no slab keep torsion. The first test
            // already rejects cell and plate beams with NoSlab, so service-stage torsion holds
            // only for other beam types. Example: a FENVAVIA beam with a deck, side 1
            // perpendicular, an unrestrained top and no propping is true at construction stage and
            // false otherwise.
            if ((!isConstructionStage) && slabType != LorvaraSlabType.NoSlab)
            {
                return false;
            }

            return true;
        }

        public static bool IsCompositeHollowcoreForPlacementOfInsituConcreteApplicable(LorvaraCellBeamSingleBeamModelType beamModelType, bool compositeDesign, LorvaraCellBeamConstructionType constructionType, bool bothSidesPerpendicular, LorvaraSlabType slabType, double conDepth)
        {
            // All six conditions must hold, including a positive in-situ depth. Example: a
            // composite cell beam in precast construction, with both sides perpendicular, a
            // hollowcore slab and a 50 deep topping, gives true.
            return (beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && compositeDesign &&
                constructionType == LorvaraCellBeamConstructionType.Precast && bothSidesPerpendicular &&
                slabType == LorvaraSlabType.HollowCore && conDepth > 0);
        }

        public static bool IsTransverseJointsBetweenUnitsGroutedApplicable(LorvaraCellBeamSingleBeamModelType beamModelType, bool compositeDesign, LorvaraCellBeamConstructionType constructionType, bool bothSidesPerpendicular, LorvaraSlabType slabType)
        {
            // Requires a precast slab with at least one side not perpendicular. That is the
            // opposite side condition to the hollowcore rule above.
            return (beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && compositeDesign &&
                constructionType == LorvaraCellBeamConstructionType.Precast && !bothSidesPerpendicular &&
                slabType == LorvaraSlabType.Precast);
        }

        public static bool IsSlabOpeningPossible(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraSlabType slabType)
        {
            return (beamModelType == LorvaraCellBeamSingleBeamModelType.Cell && (slabType == LorvaraSlabType.Deck || slabType == LorvaraSlabType.Solid));
        }

        public static bool HasBalancedConstructionStageChecks(LorvaraCellBeamSingleBeamModelType beamModelType, bool compositeDesign, LorvaraCompsiteActionType compsiteActionType, bool useBeamAsPropped)
        {
            // Propped beams have no balanced construction-stage checks, whatever their composite
            // state.
            if (useBeamAsPropped)
            {
                return false;
            }

            // Cell and plate beams use the raw composite flag here. FENVAVIA beams use the resolved
            // action type, so plug composite action also counts for them.
            if (beamModelType.IsCellOrPlate() && compositeDesign)
            {
                return true;
            }

            if ((beamModelType == LorvaraCellBeamSingleBeamModelType.FENVAVIA) && (compsiteActionType != LorvaraCompsiteActionType.NonComposite))
            {
                return true;
            }

            return false;
        }

        public static bool HasConstructionStageChecks(bool hasBalancedConstructionStageChecks, bool isConstructionTorsionApplicable)
        {
            return hasBalancedConstructionStageChecks || isConstructionTorsionApplicable;
        }

        public static bool IsOverallDepthAcceptableForPlugComp(LorvaraSlabType slabType, double depthX, double overall_depth)
        {
            // Example: a height above the bottom flange of 276 with an overall depth of 275 passes
            // (276 ≤ 276), while 277 fails. NoSlab always passes.
            if (depthX > overall_depth + 1 && slabType != LorvaraSlabType.NoSlab)
            {
                return false;
            }
            return true;
        }

        public static bool IsPlugCompoActionPossible(LorvaraCellBeamSingleBeamModelType beamModelType, LorvaraSlabType slabType, bool isCantilever, bool endForcesOrMomentsExist, bool bothSidesParallel, bool isOverallDepthAcceptableForPlugComp, bool isPCInsituDepthAcceptableForPlugComp, bool isTeeSolidFlag, bool isOpeningPlug)
        {
            // Only FENVAVIA beams can have plug composite action, and any end force or moment
            // rules it out.
            if (beamModelType != LorvaraCellBeamSingleBeamModelType.FENVAVIA)
            {
                return false;
            }
            if (endForcesOrMomentsExist)
            {
                return false;
            }
            // Plug action also needs a slab, acceptable overall and in-situ depths, no cantilever,
            // no tee passing IsTeeSolidFlag, no two adjacent infilled openings, and at least one
            // perpendicular side.
            if (slabType == LorvaraSlabType.NoSlab || !isOverallDepthAcceptableForPlugComp || !isPCInsituDepthAcceptableForPlugComp || isCantilever || isTeeSolidFlag || !isOpeningPlug || bothSidesParallel)
            {
                return false;
            }
            return true;
        }
        #endregion
    }
}
