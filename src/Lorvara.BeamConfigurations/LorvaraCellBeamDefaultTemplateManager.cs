using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelData.Profiles.Types;
using Lorvara.Core.Enums;
using System;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// The memender default template data setting/manager.
    /// </summary>
    public sealed class LorvaraCellBeamDefaultTemplateManager
    {
        #region Properties

        /// <summary>
        /// Template data:BS
        /// </summary>
        public LorvaraCellBeamProject CellBSProject { get; set; }

        /// <summary>
        /// Template data:ECUK
        /// </summary>
        public LorvaraCellBeamProject CellECUKProject { get; set; }

        /// <summary>
        /// Template data:BECIreland
        /// </summary>
        public LorvaraCellBeamProject CellECIrelandProject { get; set; }

        /// <summary>
        /// Template data:BECNetherland
        /// </summary>
        public LorvaraCellBeamProject CellECNetherlandProject { get; set; }

        /// <summary>
        /// Template data: StudBS
        /// </summary>
        public LorvaraCellBeamProject USFBBSProject { get; set; }

        /// <summary>
        /// Template data: StudECUK
        /// </summary>
        public LorvaraCellBeamProject USFBECUKProject { get; set; }

        /// <summary>
        /// Template data: StudECIreland
        /// </summary>
        public LorvaraCellBeamProject USFBECIrelandProject { get; set; }

        /// <summary>
        /// Template data: StudEC Netherland.
        /// </summary>
        public LorvaraCellBeamProject USFBECNetherlandProject { get; set; }

        #endregion

        #region Constructor
        /// <summary>
        /// Default and initialize all the templates that covers each of the life cycle stage.
        /// </summary>
        public LorvaraCellBeamDefaultTemplateManager()
        {
            // Build the product data.
            LorvaraDefaultModelDataProvider.BuildDefaultTemplateData(new LorvaraBeamDefaultProductDataProvider());

            // Initialize all projects data with product resources.
            ResetToDefault();
        }

        /// <summary>
        /// Reset all defaults back to the default one.
        /// </summary>
        public void ResetToDefault()
        {
            // Each call builds fresh projects for every beam type, code and annex pair, replacing
            // any set earlier through SetProjects. The BS projects are always built with the UK
            // annex.
            var factory = new LorvaraCellBeamTemplateFactory();
            CellBSProject = factory.CreateCellProject(LorvaraDesignCodeType.BS, LorvaraECAnnexType.UnitedKingdom);
            CellECUKProject = factory.CreateCellProject(LorvaraDesignCodeType.EC, LorvaraECAnnexType.UnitedKingdom);
            CellECIrelandProject = factory.CreateCellProject(LorvaraDesignCodeType.EC, LorvaraECAnnexType.Ireland);
            CellECNetherlandProject = factory.CreateCellProject(LorvaraDesignCodeType.EC, LorvaraECAnnexType.Netherlands);
            USFBBSProject = factory.CreateFENVAVIAProject(LorvaraDesignCodeType.BS, LorvaraECAnnexType.UnitedKingdom);
            USFBECUKProject = factory.CreateFENVAVIAProject(LorvaraDesignCodeType.EC, LorvaraECAnnexType.UnitedKingdom);
            USFBECIrelandProject = factory.CreateFENVAVIAProject(LorvaraDesignCodeType.EC, LorvaraECAnnexType.Ireland);
            USFBECNetherlandProject = factory.CreateFENVAVIAProject(LorvaraDesignCodeType.EC, LorvaraECAnnexType.Netherlands);
        }

        /// <summary>
        /// Set all the project that will be used to load all predefined templates.
        /// </summary>
        /// <param name="_CellBSProject">The project that provides all the templates for CellBeam:BS</param>
        /// <param name="_CellECUKProject">The project that provides all the templates for CellBeam: EC UK Annex</param>
        /// <param name="_CellECIrelandProject">The project that provides all the templates for CellBeam: EC Ireland Annex</param>
        /// <param name="_USFBBSProject">The project that provides all the templates for FENVAVIA:BS</param>
        /// <param name="_USFBECUKProject">The project that provides all the templates for FENVAVIA:EC UK Annex</param>
        /// <param name="_USFBECIrelandProject">The project that provides all the templates for FENVAVIA: EC Ireland Annex</param>
        public void SetProjects(LorvaraCellBeamProject _CellBSProject,
        LorvaraCellBeamProject _CellECUKProject, LorvaraCellBeamProject _CellECIrelandProject,
        LorvaraCellBeamProject _USFBBSProject, LorvaraCellBeamProject _USFBECUKProject, LorvaraCellBeamProject _USFBECIrelandProject)
        {
            // The Netherlands projects are not parameters here, so they keep their current values.
            CellBSProject = _CellBSProject;
            CellECUKProject = _CellECUKProject;
            CellECIrelandProject = _CellECIrelandProject;

            USFBBSProject = _USFBBSProject;
            USFBECUKProject = _USFBECUKProject;
            USFBECIrelandProject = _USFBECIrelandProject;
        }
        #endregion

        #region Public APIs

        /// <summary>
        /// The specific settings based on model type, template and design code.
        /// </summary>
        /// <param name="model">The singlebeam model.</param>
        /// <param name="template">The template.</param>
        /// <param name="beamType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex type.</param>
        public void ApplySettings(LorvaraSingleBeamModel model,
            LorvaraCellBeamSingleBeamModelTemplate template,
            LorvaraCellBeamSingleBeamModelType beamType,
            LorvaraDesignCodeType designCode,
            LorvaraECAnnexType ecAnnexType)
        {
            // When no project or template matches, the model is left unchanged.
            var templateModel = this.FindTemplateModel(template, beamType, designCode, ecAnnexType);

            if (templateModel != null)
                templateModel.CopyTo(model);
            return;
        }

        /// <summary>
        /// The specific slab details data settings based on model type, template and design code.
        /// </summary>
        /// <param name="template">The template.</param>
        /// <param name="beamType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex type.</param>
        /// <returns>The slab resource data.</returns>
        public LorvaraCellBeamSlabResourceData GetTemplateSlabDetails(
            LorvaraCellBeamSingleBeamModelTemplate template,
            LorvaraCellBeamSingleBeamModelType beamType,
            LorvaraDesignCodeType designCode,
            LorvaraECAnnexType ecAnnexType)
        {
            var templateModel = this.FindTemplateModel(template, beamType, designCode, ecAnnexType);
            // Only concrete slabs can be converted. Missing or non-concrete slab details give null
            // rather than an exception.
            if (templateModel == null || templateModel.SlabDetails == null || !(templateModel.SlabDetails is LorvaraConcreteSlabBase))
                return null;

            var returnValue = LorvaraCellBeamResourceDataConverter.ConvertToResourceData(templateModel.SlabDetails as LorvaraConcreteSlabBase);
            if (returnValue == null)
                return null;

            return returnValue;
        }

        /// <summary>
        /// The specific studs arrangement settings based on model type, template and design code.
        /// </summary>
        /// <param name="template">The template.</param>
        /// <param name="beamType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex type.</param>
        /// <returns>The stud resource data.</returns>
        public LorvaraCellBeamStudResourceData GetTemplateStudsArrangment(
            LorvaraCellBeamSingleBeamModelTemplate template,
            LorvaraCellBeamSingleBeamModelType beamType,
            LorvaraDesignCodeType designCode,
            LorvaraECAnnexType ecAnnexType)
        {
            var templateModel = this.FindTemplateModel(template, beamType, designCode, ecAnnexType);
            // This assumes CellBeam is not null on a template model; only the stud arrangement is
            // checked.
            if (templateModel == null || templateModel.CellBeam.StudArrangement == null)
                return null;

            var returnValue = LorvaraCellBeamResourceDataConverter.ConvertToResourceData(templateModel.CellBeam.StudArrangement);
            if (returnValue == null)
                return null;

            return returnValue;
        }

        /// <summary>
        /// The specific profile settings based on model type, template and design code.
        /// </summary>
        /// <param name="template">The template.</param>
        /// <param name="beamType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex type.</param>
        /// <returns>The geometry profile.</returns>
        public LorvaraCellBeamGeometryProfileResourceData GetTemplateProfile(
            LorvaraCellBeamSingleBeamModelTemplate template,
            LorvaraCellBeamSingleBeamModelType beamType,
            LorvaraDesignCodeType designCode,
            LorvaraECAnnexType ecAnnexType)
        {
            var templateModel = this.FindTemplateModel(template, beamType, designCode, ecAnnexType);
            if (templateModel == null)
                return null;

            // The profile is converted only as the single-segment controller. Any other profile
            // type is passed as null to the converter.
            var returnValue = LorvaraCellBeamResourceDataConverter.ConvertToResourceData(templateModel.CellBeam.GeometryProfile as LorvaraCellBeamSingleSegmentGeometryProfileController);
            if (returnValue == null)
                return null;

            return returnValue;
        }

        /// <summary>
        /// Get the template model based on the model properties.
        /// </summary>
        /// <param name="model">The singlebeam model.</param>
        /// <returns>The template model.</returns>
        public LorvaraSingleBeamModel GetTemplateModel(LorvaraSingleBeamModel model)
        {
            var templateModel = this.FindTemplateModel(model.Template, model.ModelBeamType, model.DesignCode, model.ECAnnexType);
            if (templateModel == null)
                return null;

            return templateModel;
        }
        
        /// <summary>
        /// This will validate this manager and ensure it has all the templates. This method should only be
        /// called during the inital creation process.
        /// </summary>
        /// <param name="err">Any reason why it fails.</param>
        /// <returns>True if mananger can provide all default template for all models.</returns>
        public bool ValidTemplates(out string err)
        {
            err = null;
            bool returnValue = true;
            // Only these six projects are checked; the Netherlands projects are not included. Null
            // projects are skipped rather than reported as errors.
            foreach (var project in new LorvaraCellBeamProject[] { CellBSProject, CellECUKProject, CellECIrelandProject, USFBBSProject, USFBECUKProject, USFBECIrelandProject })
            {
                if (project == null)
                    continue;

                foreach (LorvaraCellBeamSingleBeamModelTemplate template in Enum.GetValues(typeof(LorvaraCellBeamSingleBeamModelTemplate)))
                {
                    // The user defined model can ignore this check.
                    if (template == LorvaraCellBeamSingleBeamModelTemplate.Empty)
                        continue;

                    var found = false;
                    foreach (var tm in project.Models)
                    {
                        // A British Steel model counts only for the template being checked. Any
                        // FENVAVIA model that is a uniformly loaded beam satisfies every template in
                        // its project.
                        if (tm.ModelBeamType == LorvaraCellBeamSingleBeamModelType.BritishSteel && tm.Template == template)
                            found = true;

                        if (tm.ModelBeamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA && tm.Template == LorvaraCellBeamSingleBeamModelTemplate.FloorNonComposite)
                            found = true;
                    }

                    if (!found)
                    {
                        err = string.Format("{0} in {1} is missing.", template, project.Name);
                        returnValue = false;
                        // Checking stops at the first missing template of a project, so err names
                        // only the last failure found.
                        break;
                    }
                }
            }
            return returnValue;
        }
        #endregion

        #region Private functions

        /// <summary>
        /// Find template single model.
        /// </summary>
        /// <param name="template">The template.</param>
        /// <param name="beamType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex type.</param>
        /// <returns>The template singlebeam model.</returns>
        public LorvaraSingleBeamModel FindTemplateModel(LorvaraCellBeamSingleBeamModelTemplate template, LorvaraCellBeamSingleBeamModelType beamType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            var project = this.FindProject(beamType, designCode, ecAnnexType);
            if (project == null)
                return null;

            foreach (var tm in project.Models)
            {
                // The first model with the matching template is returned. Beam type is not
                // compared here because each project is chosen per beam type.
                if (tm.Template == template)
                    return tm;
            }
            return null;
        }

        /// <summary>
        /// Find where it is stored.
        /// </summary>
        /// <param name="beamType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex type.</param>
        /// <returns>The project data.</returns>
        private LorvaraCellBeamProject FindProject(LorvaraCellBeamSingleBeamModelType beamType, LorvaraDesignCodeType designCode, LorvaraECAnnexType ecAnnexType)
        {
            // For the BS code the annex is ignored. Any annex maps to the single BS project for
            // that beam type.
            if (beamType == LorvaraCellBeamSingleBeamModelType.BritishSteel
                && designCode == LorvaraDesignCodeType.BS)
                return CellBSProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA
                && designCode == LorvaraDesignCodeType.BS)
                return USFBBSProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.BritishSteel
            && designCode == LorvaraDesignCodeType.EC && ecAnnexType == LorvaraECAnnexType.UnitedKingdom)
                return CellECUKProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.BritishSteel
            && designCode == LorvaraDesignCodeType.EC && ecAnnexType == LorvaraECAnnexType.Ireland)
                return CellECIrelandProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.BritishSteel
            && designCode == LorvaraDesignCodeType.EC && ecAnnexType == LorvaraECAnnexType.Netherlands)
                return CellECNetherlandProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA
            && designCode == LorvaraDesignCodeType.EC && ecAnnexType == LorvaraECAnnexType.UnitedKingdom)
                return USFBECUKProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA
            && designCode == LorvaraDesignCodeType.EC && ecAnnexType == LorvaraECAnnexType.Ireland)
                return USFBECIrelandProject;

            if (beamType == LorvaraCellBeamSingleBeamModelType.FENVAVIA
            && designCode == LorvaraDesignCodeType.EC && ecAnnexType == LorvaraECAnnexType.Netherlands)
                return USFBECNetherlandProject;
            // Beam types other than British Steel and FENVAVIA get null, as do EC with any other
            // annex.
            return null;
        }
        #endregion
    }
}
