/*
 * Commands that change beam-level settings on a LorvaraSingleBeamModel. Each is keyed by a name
 * constant and casts its object parameter to the expected type, so a wrongly typed value throws
 * InvalidCastException before any change. After the main assignment, most commands call revise and
 * reset helpers inherited from LorvaraCellBeamModelCommand to bring composite design, automation
 * status, cell numbers and precamber back in line. Each returns a results object listing the data
 * groups it touched. The geometry-profile and radius commands read the tee-solid flags before
 * changing geometry so that cell numbering can be recomputed against the old state.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.BeamModelCommands.ModelCommands.BeamGeneralInfo;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.CommonData;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;
using System;
using System.Collections.Generic;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.BeamGeneralInfo
{
    /// <summary>
    /// Parameter: LorvaraCellBeamDoubleTaperedDeepEnd
    /// </summary>
    public class LorvaraCellBeamCommandChangeCommandChangeDoubleTaperedDeepEnd : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamDoubleTaperedGeometryProfile.__DoubleTaperedDeepEnd;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The cast assumes the current profile is a double-tapered controller. With any other
            // profile type it throws InvalidCastException and nothing is changed.
            LorvaraCellBeamDoubleTaperedGeometryProfileController profile = (LorvaraCellBeamDoubleTaperedGeometryProfileController)model.CellBeam.GeometryProfile;

            profile.DoubleTaperedDeepEnd = (LorvaraCellBeamDoubleTaperedDeepEnd)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.BeamGeneralData);

        }
    }

    /// <summary>
    /// Parameter = bool
    /// </summary>
    public class LorvaraCellBeamCommandChangePlugCompoDesign : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__FENVAVIAPlugComposite;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {

            // The flag is assigned before ReviseCompositeDesign so that the revision works from
            // the new value.
            model.CellBeam.FENVAVIAPlugComposite = (bool)parameter;

            ReviseCompositeDesign(model);

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.AutomateData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData,
                LorvaraCellBeamModelDataGroups.RestraintsData
            );

        }
    }

    /// <summary>
    /// Parameter : bool
    /// </summary>
    public class LorvaraCellBeamCommandChangePropped : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__Propped;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.CellBeam.Propped = (bool)parameter;

            // Only deck slabs carry ProppedDeck. It is re-derived from UseDeckAsPropped after
            // Propped is assigned, so anything that call reads from the beam sees the updated
            // value.
            if (model.IsDeckSlab())
                model.GetDeckSlab().ProppedDeck = model.UseDeckAsPropped();

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData
            );
        }
    }

    /// <summary>
    /// parameter : double
    /// </summary>
    public class LorvaraCellBeamCommandChangeSupportOffset : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY =
            LorvaraCellBeamSingleSegmentGeometryProfile.__SupportOffset;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraBeamElement beam = model.CellBeam;

            double offset = (double)parameter;
            // Zero is accepted and only negative values are rejected. The check runs before the
            // profile is touched, so an offset of -5 throws and leaves the old offset in place.
            // The cast on the next step also requires a single-segment profile.
            if (offset < 0)
                throw new LorvaraCellBeamCommandException("Offset can't be negative.","Invalid Input",KEY);

            ((LorvaraCellBeamSingleSegmentGeometryProfileController)beam.GeometryProfile).SupportOffset = offset;

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.ProfileData
            );
        }
    }

    /// <summary>
    /// parameter : bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeCantilever : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__Cantilever;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.CellBeam.Cantilever = (bool)parameter;

            // All three helpers run after the assignment, so each one sees the new cantilever
            // value rather than the old one.
            ReviseAutomateStatus(model);
            ReviseCompositeDesign(model);
            ResetPrecamber(model);
            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.AutomateData,
                LorvaraCellBeamModelDataGroups.RestraintsData,
                LorvaraCellBeamModelDataGroups.MiscData
            );

        }
    }

    /// <summary>
    /// parameter : bool
    /// </summary>
    public class LorvaraCellBeamCommandChangeCompositeDesign : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__CompositeDesign;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.CellBeam.CompositeDesign = (bool)parameter;

            // Runs after the assignment so the revision acts on the new composite setting.
            ReviseCompositeDesign(model);

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.AutomateData,
                LorvaraCellBeamModelDataGroups.LoadCombinationsData,
                LorvaraCellBeamModelDataGroups.MiscData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }

        private void ReviseCantilever(LorvaraSingleBeamModel model)
        {
            if (model.CellBeam.CompositeDesign)
                model.CellBeam.Cantilever = false;
        }
    }

    /// <summary>
    /// parameter : LorvaraCellBeamProfileGeometryType
    /// </summary>
    public class LorvaraCellBeamCommandChangeGeometryProfile : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraBeamElement.__GeometryProfile;

        public override string Key
        {
            get { return KEY; }
        }

        /// <summary>
        /// Builds a new profile for the requested geometry type, installs it, then runs a fixed
        /// chain of helpers. The tee-solid flags are captured first because ResetCellNo compares
        /// them with the flags of the new geometry. Reading them after the profile swap would
        /// return the new values and lose that comparison.
        /// </summary>
        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            //old start and end flags
            bool oldStartTeeSolidFlag = model.IsTeeSolidFlag(true);
            bool oldEndTeeSolidFlag = model.IsTeeSolidFlag(false);

            //template
            LorvaraCellBeamConstructionType constructionType = model.ConstructionType;
            LorvaraCellBeamProfileGeometryType newGeometry = (LorvaraCellBeamProfileGeometryType)parameter;
            // The template is picked from the new geometry type together with the current
            // composite and cantilever flags. ResetCellElementDetailsBasedOnTemplate may change
            // those flags later in this method.
            LorvaraCellBeamSingleBeamModelTemplate newTemplate =
                LorvaraCellBeamSingleBeamModelFactory.GetTemplate(
                    constructionType
                    , model.IsCompositeDesign()
                    , newGeometry
                    , model.IsCantilever());

            //profile template
            LorvaraCellBeamGeometryProfileResourceData profileTemplate = Templates.GetTemplateProfile(
                    newTemplate,
                    model.ModelBeamType,
                    model.DesignCode,
                    model.ECAnnexType
                    );

            //profile
            LorvaraCellBeamSingleSegmentGeometryProfileController profile =
                LorvaraCellBeamGeometryProfileFactory.CreateNew(
                    newTemplate,
                    model.ModelBeamType,
                    model.DesignCode,
                    model.ECAnnexType,
                    model.CellBeam.Span,
                    profileTemplate);

            // From here on the model reports the new geometry. The helpers below depend on that;
            // for example, ReviseAddtionalUDLLoads and ReviseSupportOffset test the new profile's
            // geometry type.
            model.CellBeam.GeometryProfile = profile;

            ReviseTemplate(model);
            // Called right after ReviseTemplate because it branches on model.Template. Cell
            // numbers, loads, automation, support offset and precamber are then revised against
            // the resulting flags and profile.
            ResetCellElementDetailsBasedOnTemplate(model);
            ResetCellNo(model, oldStartTeeSolidFlag, oldEndTeeSolidFlag);
            ReviseAddtionalUDLLoads(model);
            ReviseAutomateStatus(model);
            ReviseSupportOffset(model);
            ResetPrecamber(model);

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.BeamGeneralData,
                LorvaraCellBeamModelDataGroups.AutomateData,
                LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.DirectLoadingData,
                LorvaraCellBeamModelDataGroups.MiscData
                );
        }

        /// <summary>
        /// Forces the composite and cantilever flags to match the template. FloorComposite turns
        /// composite on and cantilever off. FloorNonComposite turns composite off and leaves
        /// cantilever as it was. Either cantilever template turns cantilever on and composite off.
        /// Any other template leaves both flags unchanged, but automation status and load
        /// combinations are revised in every case.
        /// </summary>
        private void ResetCellElementDetailsBasedOnTemplate(LorvaraSingleBeamModel model)
        {
            LorvaraBeamElement beam = model.CellBeam;

            if (model.Template ==
                LorvaraCellBeamSingleBeamModelTemplate.FloorComposite)
            {
                beam.Cantilever = false;
                beam.CompositeDesign = true;
            }
            else if (model.Template ==
                LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite)
            {
                beam.CompositeDesign = false;
            }
            else if (model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverStandard ||
                model.Template == LorvaraCellBeamSingleBeamModelTemplate.CantileverTapered)
            {
                beam.Cantilever = true;
                beam.CompositeDesign = false;
            }
            ReviseAutomateStatus(model);

            ReviseLoadCombsForCompositeDesign(model);
        }

        /// <summary>
        /// For a SingleTaperTubular profile, every applied distributed load is made uniform by
        /// copying Value1 into Value2, so a load running from 3 to 5 becomes 3 to 3. The cast
        /// throws if the profile is not a single-segment controller. Other geometry types leave the
        /// loads alone.
        /// </summary>
        private void ReviseAddtionalUDLLoads(LorvaraSingleBeamModel model)
        {
            if (((LorvaraCellBeamSingleSegmentGeometryProfileController)
                model.CellBeam.GeometryProfile).ProfileGeometryType
                == LorvaraCellBeamProfileGeometryType.SingleTaperTubular)
            {
                IEnumerable<LorvaraDistributedLoad> udlLoads =
                    model.CellBeam.GetAppliedDistributedLoads();

                foreach (LorvaraDistributedLoad udlLoad in udlLoads)
                {
                    udlLoad.Value2 = udlLoad.Value1;
                }
            }
        }

        /// <summary>
        /// A PlateGirderABCTakeOffs geometry gets its support offset reset to zero. The as cast
        /// skips the reset, rather than throwing, when the profile is not a single-segment
        /// controller.
        /// </summary>
        private void ReviseSupportOffset(LorvaraSingleBeamModel model)
        {
            if (model.CellBeam.ProfileGeometryType ==
                LorvaraCellBeamProfileGeometryType.PlateGirderABCTakeOffs)
            {
                LorvaraCellBeamSingleSegmentGeometryProfileController profile =
                    model.CellBeam.GeometryProfile as LorvaraCellBeamSingleSegmentGeometryProfileController;

                if (profile != null)
                    profile.SupportOffset = 0;
            }
        }
    }

    /// <summary>
    /// Parameter: double
    /// </summary>
    public class LorvaraCellBeamCommandChangeRadius : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY =
            LorvaraCellBeamCurvedGeometryProfile.__Radius;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            //old start and end flags
            bool oldStartTeeSolidFlag = model.IsTeeSolidFlag(true);
            bool oldEndTeeSolidFlag = model.IsTeeSolidFlag(false);

            // The old radius is kept so the profile can be put back if the curved geometry rejects
            // the new value.
            double oldRadius =
                ((LorvaraCellBeamCurvedGeometryProfileController)
                    model.GetProfile()).Radius;

            try
            {
                // A radius of zero or less raises the command exception directly. The catch below
                // only handles LorvaraCellBeamCurvedGeometeryException, so this exception passes
                // through unchanged and the radius is never modified.
                if ((double)parameter <= 0)
                    throw new LorvaraCellBeamCommandException("The curve radius must be larger than zero.",
                        "Invalid Input", Key);

                ((LorvaraCellBeamCurvedGeometryProfileController)model.GetProfile()).Radius = (double)parameter;

                // Runs only after the radius is accepted, comparing the flags read before the
                // change with the new geometry.
                ResetCellNo(model, oldStartTeeSolidFlag, oldEndTeeSolidFlag);

                return new LorvaraCellBeamCommandResults(
                    LorvaraCellBeamModelDataGroups.BeamGeneralData,
                    LorvaraCellBeamModelDataGroups.ProfileData
                );
            }
            catch (LorvaraCellBeamCurvedGeometeryException ex)
            {
                ((LorvaraCellBeamCurvedGeometryProfileController)model.GetProfile()).Radius = oldRadius;
                // The radius is restored before rethrowing, so a value rejected by the profile
                // setter or by ResetCellNo leaves the stored radius as it was. The message is
                // carried over into a command exception.
                throw new LorvaraCellBeamCommandException(ex.Message, "Invalid input", this.Key);
            }
        }
    }
}
