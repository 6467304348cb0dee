/*
 * Resets the automate options object passed as the parameter to default values, then lists
 * automate data as changed.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
    public class LorvaraCellBeamCommandResetAutomateOptions : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = "ResetAutomateOptions";

		#endregion

		#region ICellBeamModelCommand Members

		public override string Key
		{
			get { return KEY; }
		}

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            // The defaults are looked up from this model's template, beam type, design code and
            // annex type. The options being reset are the parameter's, though, and not read from
            // the model. A caller can therefore reset any options object with this model's
            // defaults.
            var resources = LorvaraDefaultModelDataProvider.GetAutomateResourceData(model.Template, model.ModelBeamType, model.DesignCode,
                model.ECAnnexType);
            // The parameter must be a LorvaraCellBeamProfileAutomateOptionsBase; any other type
            // throws InvalidCastException.
            LorvaraCellBeamAutomationOptionsDataFactory.Reset((LorvaraCellBeamProfileAutomateOptionsBase)parameter, resources);
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
