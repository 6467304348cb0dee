/*
 * Applies the base class's automation-option revision to the model and lists automate data as
 * changed; the parameter is ignored.
 */
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	public class LorvaraCellBeamCommandReviseAutomateOptions : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = "ReviseAutomateOptions";

		#endregion

		#region ICellBeamModelCommand Members

		public override string Key
		{
			get { return KEY; }
		}

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            ReviseAutomationOptions(model);
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
