/*
 * Base class for commands that edit one single-beam model. Each subclass gives a Key, overrides
 * Execute to change the model, and returns results naming the data group to refresh now and any
 * groups to refresh later. The protected Revise and Reset helpers bring dependent settings back
 * into line after an edit, and they call one another in a fixed order. ReviseAfterGAChanges fixes
 * side perpendicularity and stud spacing, then the deck flags, then calls ReviseCompositeDesign.
 * ReviseCompositeDesign ends by choosing the template and adjusting the load combinations. The
 * static Templates manager is the only state shared across all commands.
 */
using Lorvara.BeamConfigurations;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Base;
using System.Collections.Generic;
using Lorvara.CellbeamModel.ModelData.Load;
using BeamEnums = Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.BeamDataTemplates;
using System;
using Lorvara.Core.Enums;


namespace Lorvara.BeamModelCommands.ModelCommands {
    public abstract class LorvaraCellBeamModelCommand {
        /// <summary>
        /// Used to look a command up; the subclasses shown return a static KEY string.
        /// </summary>
        public abstract string Key { get; }

        /// <summary>
        /// Shared by every command. LorvaraCellBeamCommandManager sets it from the default template
        /// manager unless a caller has set it first.
        /// </summary>
        public static LorvaraCellBeamDefaultTemplateManager Templates { get; set; }

        //-------------------------------------------------------------------------------------

        public virtual bool CanExecute(LorvaraSingleBeamModel model, object parameter) {
            // By default a command may run on any model with any parameter.
            return true;
        }

        public virtual LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter) {
            // The base does no work and returns null, so every concrete command overrides this.
            return null;
        }

        /// <summary>
        /// Chooses the template from construction type, composite flag, geometry type and
        /// cantilever flag. It must run after those flags are final, which is why
        /// ReviseCompositeDesign calls it near its end.
        /// </summary>
        protected void ReviseTemplate( LorvaraSingleBeamModel model ) {
            var composite = model.CellBeam.CompositeDesign ;
            var type = model.CellBeam.ProfileGeometryType ;
            var cantilever = model.CellBeam.Cantilever;
            var template = LorvaraCellBeamSingleBeamModelFactory.GetTemplate(model.ConstructionType, composite, type, cantilever);
            model.Template = template;
        }

        protected void ReviseDeckContinuous(LorvaraSingleBeamModel model) {
            var concreteDeckingSlab = model.SlabDetails as LorvaraConcreteDeckingSlab;
            if (concreteDeckingSlab != null) {
                // This only switches the deck's continuity and reinforcement contribution off when
                // either side is not perpendicular; it never switches them back on. Slabs that are
                // not concrete decking are left untouched.
                if ((!model.Side1Perpendicular) || (!model.Side2Perpendicular)) {
                    concreteDeckingSlab.Deck.Continuous = false;
                    concreteDeckingSlab.Deck.IncludeAsReinf = false;
                }
            }
        }

        /// <summary>
        /// Resets the opening count to the maximum, then gives every opening one stiffener type if
        /// either tee is solid. Both tees solid gives Solid, top only gives TopTeeSolid, and bottom
        /// only gives BottomTeeSolid. With neither flag set, only the count is reset.
        /// </summary>
        protected void ResetCellNo(LorvaraSingleBeamModel model, bool topTeeSolid, bool botTeeSolid) {
            var profile = (LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile;
            profile.SetMaxWebOpeningNo();
            if (topTeeSolid || botTeeSolid) {
                LorvaraCellBeamCircularWebOpeningStiffType stiff;
                if (topTeeSolid && botTeeSolid) {
                    stiff = BeamEnums.LorvaraCellBeamCircularWebOpeningStiffType.Solid;
                }
                else if (topTeeSolid) {
                    stiff = BeamEnums.LorvaraCellBeamCircularWebOpeningStiffType.TopTeeSolid;
                }
                else {
                    stiff = BeamEnums.LorvaraCellBeamCircularWebOpeningStiffType.BottomTeeSolid;
                }
                for (var i = 0; i < profile.GetWebOpeningCount(); i++) {
                    profile.SetWebOpeningStiff(i, stiff);
                }
            }
        }

        protected void ReviseCompositeDesign(LorvaraSingleBeamModel model) {
            // Composite design is forced off for a standalone beam, for a model with no slab, or
            // when end forces or moments exist.
            if (model.ConstructionType == LorvaraCellBeamConstructionType.Alone || model.SlabDetails.SlabType == BeamEnums.LorvaraSlabType.None || model.EndForcesOrMomentsExist()) {
                model.CellBeam.CompositeDesign = false;
            }
            // The &= on these flags means they can only be cleared here, never set.
            model.CellBeam.CompositeDesign &= model.IsCompositeDesignPossible();
            model.CellBeam.FENVAVIAPlugComposite &= model.IsPlugCompoActionPossible();

            // Propped is overwritten outright rather than narrowed, unlike the flags above.
            model.CellBeam.Propped = model.UseBeamAsPropped();
            if (model.IsDeckSlab()) {
                model.GetDeckSlab().ProppedDeck = model.UseDeckAsPropped();
            }

            // Cantilever is kept only when the composite action type is non-composite, read after
            // the composite flags above have been updated.
            model.CellBeam.Cantilever &= model.GetCompositeActionType() == LorvaraCompsiteActionType.NonComposite;

            model.CompositeHollowcorePlacementOfInsituConcrete &= model.IsCompositeHollowcoreForPlacementOfInsituConcreteApplicable();
            // Grouted transverse joints survive only for a one-way slab that is not perpendicular
            // on both sides and has composite action.
            model.TransverseJointsBetweenUnitsGrouted &= (model.GetSlabType() == Core.Enums.LorvaraSlabType.OneWay && (!model.IsBothSidesPerpendicular()) && model.GetCompositeActionType() == LorvaraCompsiteActionType.Composite);

            // The template depends on the composite and cantilever flags settled above, and the
            // load combinations depend on the construction-stage state, so both calls come last.
            ReviseTemplate(model);
            ReviseLoadCombsForCompositeDesign(model);
        }

        protected void ReviseLoadCombsForCompositeDesign(LorvaraSingleBeamModel model) {
            // Without construction-stage checks, every combination in the construction situation
            // becomes permanent. With those checks, the combinations are left as they are.
            if (!(model.HasConstructionStageChecks())) {
                var lcs = model.GetLoadCombs();
                foreach (var lc in lcs) {
                    if (lc.DesignSituation == BeamEnums.LorvaraDesignSituation.Constuction) {
                        lc.DesignSituation = BeamEnums.LorvaraDesignSituation.Permanent;
                    }
                }
            }
        }

        /// <summary>
        /// For cell or plate beams and transverse beams, the depth, diameter and pitch options are
        /// each kept if they are still in their available list; otherwise each falls back to the
        /// first entry of that list. Any other beam type throws NotSupportedException. A fallback
        /// needs its available array to have at least one entry.
        /// </summary>
        protected void ReviseAutomationOptions(LorvaraSingleBeamModel model) {
            LorvaraCellBeamAutomateOptions[] availableForDepth, availableForDiamter, availableForPitch;
            model.AutomateAvailableOptions(out availableForDepth, out availableForDiamter, out availableForPitch);

            // One list is reused for all three checks, so it is cleared before each refill.
            var options = new List<LorvaraCellBeamAutomateOptions>();
            if (model.IsCellOrPlate() || model.ModelBeamType == Core.Enums.LorvaraCellBeamSingleBeamModelType.TransverseBeam) {
                var automationOption = model.CellBeam.AutomateOptions;

                options.Clear();
                options.AddRange(availableForDepth);
                if (!options.Contains(automationOption.AutomatedDepthOption)) {
                    automationOption.AutomatedDepthOption = availableForDepth[0];
                }

                options.Clear();
                options.AddRange(availableForDiamter);
                if (!options.Contains(automationOption.AutomatedDiameterOption)) {
                    automationOption.AutomatedDiameterOption = availableForDiamter[0];
                }

                options.Clear();
                options.AddRange(availableForPitch);
                if (!options.Contains(automationOption.AutomatedPitchOption)) {
                    automationOption.AutomatedPitchOption = availableForPitch[0];
                }
            } else {
                throw new System.NotSupportedException();
            }
        }

        protected void ReviseAutomateStatus(LorvaraSingleBeamModel model) {
            // A cantilever, or any of the three fixed single-segment sections below, switches
            // automation off. This method never switches it back on.
            if (model.CellBeam.Cantilever) {
                model.CellBeam.AutomateOptions.AutomatedStatus = false;
            }

            if (model.CellBeam.ProfileGeometryType == BeamEnums.LorvaraCellBeamProfileGeometryType.FixedSingleSegmentAngleSection ||
                model.CellBeam.ProfileGeometryType == BeamEnums.LorvaraCellBeamProfileGeometryType.FixedSingleSegmentBoxSection ||
                model.CellBeam.ProfileGeometryType == BeamEnums.LorvaraCellBeamProfileGeometryType.FixedSingleSegmentColdformedBoxSection) {
                model.CellBeam.AutomateOptions.AutomatedStatus = false;
            }
        }

        /// <summary>
        /// Runs after general-arrangement edits. A side with secondary beams becomes
        /// non-perpendicular.
        /// </summary>
        protected void ReviseAfterGAChanges(LorvaraSingleBeamModel model) {
            if (model.HasSide1SecBeams()) {
                model.Side1Perpendicular = false;
            }
            if (model.HasSide2SecBeams()) {
                model.Side2Perpendicular = false;
            }

            // This check comes after the secondary-beam checks, so a zero side-1 spacing wins. For
            // example, side 1 can have secondary beams and still end up perpendicular, because all
            // its transverse beams move to side 2.
            if (model.FloorSide1Spacing == 0) {
                //Floorspacing has been reduced to zero
                //prevent having secondary beams without a floor span
                foreach (var item in model.TransverseBeams) {
                    item.Side = Core.Enums.LorvaraBeamSides.Side2;
                }
                model.Side1Perpendicular = true;
            }

            // Stud spacing is reset only after the perpendicular flags are final, because it reads
            // them.
            LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement, model.GetSlabType(), model.Side1Perpendicular, model.Side2Perpendicular, model.FloorSide1Spacing, model.GetTroughSpacing());
            ReviseLoadForEccentricity(model);
            ReviseDeckContinuous(model);
            ReviseDeckVoids(model);

            // Composite design is revised last, after the deck flags it may depend on have been
            // updated.
            ReviseCompositeDesign(model);
        }

        /// <summary>
        /// Switches the profile to ribbon cutting, resets the ribbon-cut section dimensions from
        /// the template profile, and then resets the opening count. Templates must already be set,
        /// or the lookup fails.
        /// </summary>
        protected void ResetProfileToRibbonCutting(LorvaraSingleBeamModel model) {
            ((LorvaraCellBeamSingleSegmentGeometryProfileController)model.CellBeam.GeometryProfile).CuttingType = Core.Enums.LorvaraCellBeamProfileCuttingType.RibbonCut;
            var templateProfile = Templates.GetTemplateProfile(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType);
            LorvaraCellBeamGeometryProfileFactory.ResetRibbonCutSecDim(model.GetProfile(), model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType, templateProfile);
            model.GetProfile().SetMaxWebOpeningNo();
        }

        protected void ReviseDeckVoids(LorvaraSingleBeamModel model) {
            if (model.IsDeckSlab()) {
                // Deck voids stay filled only while filling is still available; this can clear the
                // flag but never set it.
                model.GetDeckSlab().DeckVoidsFilled = model.GetDeckSlab().DeckVoidsFilled && model.IsDeckVoidsFilledAvailable();
            }
        }

        protected void ReviseEnPlugType(LorvaraSingleBeamModel model) {
            if (model.IsConSlab()) {
                // The same narrowing applies to EnPlugType: it is kept only while it remains
                // available.
                model.GetConcreteSlab().EnPlugType = model.GetConcreteSlab().EnPlugType && model.IsEnPlugTypeAvailable();
            }
        }

        protected void ReviseLoadForEccentricity(LorvaraSingleBeamModel model) {
        }

        protected void ReviseTopFlangeRestraint(LorvaraSingleBeamModel model) {
            // Nothing changes unless automatic top-flange provision is on and applicable.
            if (!model.IsTopFlangeAutoProvision() || !model.IsTopFlangeAutoProvisionApplicable()) {
                return;
            }

            var restraints = model.GetRestraint();
            var spacingLength = model.GetFullyRestrainedSpacingLength();
            var span = model.GetSpan();
            var topRestraintsDistance = new List<double>();
            int count;
            double distance;
            if (spacingLength <= 0) {
                // A non-positive spacing gives no restraints; a span shorter than the spacing also
                // floors to zero.
                count = 0;
            } else {
                // The number of intermediate restraints is floor(span / spacing), spread evenly.
                // For example, span 9000 and spacing 2500 give count 3 and distance 9000 / 4 =
                // 2250, so restraints go at 2250, 4500 and 6750.
                count = (int)Math.Floor((span / spacingLength));
            }

            distance = span / (count + 1);
            for (int i = 0; i < count; i++) {
                topRestraintsDistance.Add((i + 1) * distance);
            }

            if (topRestraintsDistance.Count > 0) {
                restraints.TopType = BeamEnums.LorvaraBeamRestraintType.UserDefinied;
                restraints.SetTopRestraintsNumber(topRestraintsDistance.Count);
                topRestraintsDistance.Sort();
                for (int i = 0; i < topRestraintsDistance.Count; i++) {
                    restraints.SetDistance(restraints.Top, i, topRestraintsDistance[i]);
                }
            } else {
                // With no intermediate points, the top flange is treated as fully restrained and
                // the restraint count is set to zero.
                restraints.TopType = BeamEnums.LorvaraBeamRestraintType.FullyRestrained;
                restraints.SetTopRestraintsNumber(0);
            }
        }

        protected void ResetPrecamber(LorvaraSingleBeamModel model) {
            // Precamber is zeroed only when it no longer applies; otherwise the user's value is
            // kept.
            if (!model.IsPrecamberApplicable()) {
                model.Precamber = 0;
            }
        }

        /// <summary>
        /// Re-derives automatic infills. Infills on circular openings marked AutoInfilStiff are
        /// cleared first, and then every opening index returned by GetAutoInfillsOpenings is made
        /// Solid. Infills set by hand on openings without the auto flag are not cleared.
        /// </summary>
        protected void ReviseAutoInfills(LorvaraSingleBeamModel model) {
            var profile = model.CellBeam.GeometryProfile as LorvaraCellBeamSingleSegmentGeometryProfileController;

            double[] x = new double[0];
            double[] z = new double[0];
            double[] t = new double[0];
            double[] y = new double[0];
            double[] yy = new double[0];
            // Profile data is recalculated before the openings are scanned.
            profile.CalcMiscData( ref x , ref z , ref t , ref y , ref yy );

            var openingCount = profile.GetWebOpeningCount();
            for (var i = 0; i < openingCount; i++) {
                var opening = profile.Openings[i];
                var openingType = opening.Type;
                // All three conditions are needed, and the type is checked before the cast so only
                // circular openings are cast.
                if (opening.HasInfillStiff() && (openingType == BeamEnums.LorvaraWebOpeningType.Circular) && ((LorvaraCellBeamCircularWebOpening)opening).AutoInfilStiff) {
                    profile.SetWebOpeningStiff(i, BeamEnums.LorvaraCellBeamCircularWebOpeningStiffType.NoInfills);
                }
            }

            // The auto set is applied after the clearing loop, so an opening that still qualifies
            // ends up Solid again.
            var indexs = model.GetAutoInfillsOpenings();
            foreach (var index in indexs) {
                model.GetProfile().SetWebOpeningStiff(index, Core.Enums.LorvaraCellBeamCircularWebOpeningStiffType.Solid, true);
            }
        }
    }
}
