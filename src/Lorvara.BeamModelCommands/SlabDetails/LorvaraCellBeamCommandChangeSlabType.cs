/*
 * Switches the model to a new slab type and rebuilds everything that depends on it. A fresh slab
 * is created by the factory and reset from template data, with change logging paused during the
 * bulk work. Then the composite design and the stud arrangement are updated. Construction loads
 * are reset from the template when moving to or from ComBeam. Elongated web openings on cell beams
 * become rectangular when moving into a trough type. The last steps revise eccentric loads, deck
 * voids and the top-flange restraint, and nine data groups are reported as changed.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.Log;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeSlabType : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__SlabDetails;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The original type is kept because the ComBeam load reset and the trough opening rule
            // both depend on the type being left.
            LorvaraSlabType origType = model.SlabDetails.SlabType;
            #region Change SlabType

            //pause changes logging (the following will create lots of changes) later we are requesting 
            //update so when after the command has finished and model has been requested with update
            //the logger will log all changes that happened.
            LorvaraCellBeamChangesLogger.PauseLogging = true;

            // The parameter must be a boxed LorvaraSlabType. The new slab is built for the model's
            // template, beam type, design code and annex, with null as the last argument.
            LorvaraSlabBase slab = LorvaraCellBeamSlabDataFactory.CreateNew((LorvaraSlabType) parameter, model.Template, model.ModelBeamType,
                                                               model.DesignCode, model.ECAnnexType, null);

            // Logging is switched back on just before the assignment, so the swap to the new slab
            // is itself logged while the factory and reset work are not.
            LorvaraCellBeamChangesLogger.PauseLogging = false;

            model.SlabDetails = slab;

            LorvaraCellBeamChangesLogger.PauseLogging = true;

            //resetting main slab data from template
            LorvaraCellBeamSlabResourceData templateSlabData = Templates.GetTemplateSlabDetails(model.Template, 
                                                                                            model.ModelBeamType, 
                                                                                            model.DesignCode,
                                                                                            model.ECAnnexType); 

            // The new slab's main data is reset from the template's slab details for the same
            // template, beam type, code and annex.
            LorvaraCellBeamSlabDataFactory.Reset(model.SlabDetails, templateSlabData);

            LorvaraCellBeamChangesLogger.PauseLogging = false;

            // This runs once the new slab is in place and logging is back on.
            ReviseCompositeDesign(model);
            #endregion

            #region Update Studs

            // There are three outcomes, decided by the new slab type. A non-ComBeam slab with no
            // arrangement gets one built from the template. A non-ComBeam slab with an arrangement
            // keeps it with its spacing reset. ComBeam drops the arrangement. For example,
            // switching from ComBeam to Trough builds a fresh arrangement, and switching back
            // removes it.
            if (model.CellBeam.StudArrangement == null && model.SlabDetails.SlabType != LorvaraSlabType.ComBeam)
            {
                LorvaraCellBeamStudResourceData data = Templates.GetTemplateStudsArrangment(model.Template, model.ModelBeamType,
                                                                                        model.DesignCode,
                                                                                        model.ECAnnexType);

                // Among the inputs are the span and the transverse beam locations, with the floor
                // side spacings and the trough spacing passed as the last spacing values.
                model.CellBeam.StudArrangement = LorvaraCellBeamStudDataFactory.CreateNew(model.Template, //template type
                                                                                      model.ModelBeamType, //BeamType
                                                                                      model.DesignCode, //DesignCode
                                                                                      model.ECAnnexType,//EC Annex Type shall NOT be NA if designECCode is EC
                                                                                      model.CellBeam.Span,//beam span
                                                                                      model.GetTranseverBeamLocations(),//transverse Beam Locations
                                                                                      model.GetSlabType(),//slab type
                                                                                      model.Side1Perpendicular,//FDHLSpefor
                                                                                      model.Side2Perpendicular,//FDRLSepfor
                                                                                      model.FloorSide1Spacing,//FDHLSep
                                                                                      model.GetTroughSpacing(),//FDRLSep
                                                                                      data);//template studs resource Data
            }
            else if (model.CellBeam.StudArrangement != null && model.SlabDetails.SlabType != LorvaraSlabType.ComBeam)
            {
                // The spacing is recalculated from the new slab type, the side settings and the
                // trough spacing; this code does not replace the arrangement object.
                LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement,
                                                            model.GetSlabType(), 
                                                            model.Side1Perpendicular, 
                                                            model.Side2Perpendicular,
                                                            model.FloorSide1Spacing, 
                                                            model.GetTroughSpacing());
            }
            else
            {
                model.CellBeam.StudArrangement = null;
            }

            #endregion

            if (model.SlabDetails.SlabType == LorvaraSlabType.ComBeam)
            {
                // For ComBeam, the ponding and non-structural screed loads are set to zero.
                // Leaving ComBeam does not restore them.
                model.PondingEffectLoad = 0.0;
                model.NonStrcturalScreedLoad = 0.0;
            }
                    
            //COOLBEAM : LOADS
            if (model.SlabDetails.SlabType == LorvaraSlabType.ComBeam ||
                origType == LorvaraSlabType.ComBeam)
            {
                // This runs in both directions of a ComBeam change, using the template model's
                // construction load. A change between two non-ComBeam types keeps the current
                // load.
                LorvaraSingleBeamModel templateModel = Templates.GetTemplateModel(model);
                LorvaraCellBeamSingleBeamModelFactory.ResetConstructionLoad(model,templateModel);
            }

            //CELLBEAM && composite slab type == trough, openings get cleared only for elongated
            if(model.IsCellBeam() && model.HasElongated())
            {
                if (model.SlabDetails.SlabType == LorvaraSlabType.Trough || 
                    model.SlabDetails.SlabType == LorvaraSlabType.FullTrough)
                {
                    // This only applies when the old type was neither trough type. Switching
                    // between Trough and FullTrough leaves the openings alone.
                    if (origType != LorvaraSlabType.Trough && 
                        origType != LorvaraSlabType.FullTrough)
                    {
                        //clear existing openings,
                        //set to rectangular (in case there are sinusoidal ones)
                        int existing = model.GetProfile().Openings.Count;
                        // Openings are visited by index; only those the model reports as elongated
                        // are changed, and each becomes rectangular.
                        for (int i = 0; i < existing; i++)
                        {
                            if(model.IsElongated(i))
                            {
                                model.GetProfile().SetWebOpeningType(i,LorvaraWebOpeningType.Rectangular);
                            }
                        }

                        //refresh 
                        int maxNumAllowed = model.GetProfile().GetMaxOpeningsPossible();
                        // After the type changes, the total opening number is set to the profile's
                        // maximum possible count.
                        model.GetProfile().WebOpeningTotalNumber = maxNumAllowed;
                    }
                }
            }


            // These three revisions run for every slab type, after all the slab, stud and opening
            // changes above.
            ReviseLoadForEccentricity(model);
            ReviseDeckVoids(model);
            ReviseTopFlangeRestraint(model);

            // The nine groups cover every area this command can change, including the studs, loads
            // and profile openings.
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData,
                                                 LorvaraCellBeamModelDataGroups.StudData,
                                                 LorvaraCellBeamModelDataGroups.BeamGeneralData,
                                                 LorvaraCellBeamModelDataGroups.FloorRoofLoadingData,
                                                 LorvaraCellBeamModelDataGroups.LoadCombinationsData,
                                                 LorvaraCellBeamModelDataGroups.RestraintsData,
                                                 LorvaraCellBeamModelDataGroups.DirectLoadingData,
                                                 LorvaraCellBeamModelDataGroups.MiscData,
                                                 LorvaraCellBeamModelDataGroups.ProfileData);
        }

    }
}
