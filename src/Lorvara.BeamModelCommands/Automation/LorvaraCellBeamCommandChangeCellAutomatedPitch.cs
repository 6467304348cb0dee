/*
 * Sets the automation cell pitch on AutomateOptions from the parameter and lists only automate
 * data as changed; the cast unboxes, so the parameter must be a boxed double, and any other type
 * throws InvalidCastException.
 */
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	public class LorvaraCellBeamCommandChangeCellAutomatedPitch : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

		public static readonly string KEY = "Automate Pitch";

	    #endregion

        #region ICellBeamModelCommand Members

	    public override string Key
		{
			get { return KEY; }
		}

		public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            model.CellBeam.AutomateOptions.CellPitch = (double)parameter;
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
