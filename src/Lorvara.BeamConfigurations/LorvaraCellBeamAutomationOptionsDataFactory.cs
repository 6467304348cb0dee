using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Enums;

namespace Lorvara.BeamConfigurations
{
    /// <summary>
    /// The cellular beam automation options data factory.
    /// </summary>
    public class LorvaraCellBeamAutomationOptionsDataFactory
    {
        /// <summary>
        /// Create a new profile automate options object.
        /// </summary>
        /// <param name="modelTemplate">The template type.</param>
        /// <param name="beamModelType">The beam type.</param>
        /// <param name="designCode">The design code.</param>
        /// <param name="ecAnnexType">The EC annex code.</param>
        /// <param name="templateData">The automated resource data.</param>
        /// <returns>The automate options.</returns>
        public static LorvaraCellBeamProfileAutomateOptionsBase CreateNew(
                    LorvaraCellBeamSingleBeamModelTemplate modelTemplate,
                    LorvaraCellBeamSingleBeamModelType beamModelType,
                    LorvaraDesignCodeType designCode,
                    LorvaraECAnnexType ecAnnexType,
                    LorvaraCellBeamAutomateResourceData templateData)
        {
            // British Steel and other types get the plain options. Only FENVAVIA gets the subclass
            // that also carries Clearance, which ResetAutoData fills in.
            LorvaraCellBeamProfileAutomateOptionsBase returnValue = new LorvaraCellBeamProfileAutomateOptions();
            if (beamModelType == LorvaraCellBeamSingleBeamModelType.FENVAVIA)
                returnValue = new LorvaraCellBeamFENVAVIAProfileAutomateOptions();

            // Template data passed by the caller takes precedence. Only when it is null are the
            // defaults looked up for the template, beam type, code and annex.
            if (templateData != null)
                LorvaraCellBeamAutomationOptionsDataFactory.Reset(returnValue, templateData);
            else
            {
                var data = BeamDataTemplates.LorvaraDefaultModelDataProvider.GetAutomateResourceData(modelTemplate, beamModelType, designCode, ecAnnexType);
                LorvaraCellBeamAutomationOptionsDataFactory.Reset(returnValue, data);
            }
            return returnValue;
        }

        /// <summary>
        /// Reset all the automation options based on the resource data.
        /// </summary>
        /// <param name="autoOptions">The automated options.</param>
        /// <param name="templateData">The template resource data.</param>
        public static void Reset(LorvaraCellBeamProfileAutomateOptionsBase autoOptions, LorvaraCellBeamAutomateResourceData templateData)
        {
            // A null template leaves the options as constructed. No field is changed and nothing
            // is thrown.
            if (templateData == null)
                return;
            
            ResetAutoData(autoOptions, templateData);
        }

        private static void ResetAutoData(
            LorvaraCellBeamProfileAutomateOptionsBase to,
            LorvaraCellBeamAutomateResourceData from)
        {
            to.AutomatedStatus = from.AutomatedStatus;
            to.AutomatedDepthOption = from.AutomatedDepthOption;
            to.AutomatedDiameterOption = from.AutomatedDiameterOption;
            to.AutomatedPitchOption = from.AutomatedPitchOption;
            to.Depth = from.Depth;
            // Clearance exists only on the FENVAVIA options, so it is copied only when the target is
            // that subclass. For other targets the source Clearance is ignored.
            if (to is LorvaraCellBeamFENVAVIAProfileAutomateOptions)
            {
                var castedOptions = to as LorvaraCellBeamFENVAVIAProfileAutomateOptions;
                castedOptions.Clearance = from.Clearance;
            }
        }
    }
}
