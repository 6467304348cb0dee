using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
    /// <summary>
    /// Stores the clearance in FENVAVIAAutomateOptions, not in AutomateOptions like the depth, diameter
    /// and pitch commands.
    /// </summary>
    public class LorvaraCellBeamCommandChangeAutomatedClearance : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

		public static readonly string KEY = "Automate Clearance";

	    #endregion

        #region ICellBeamModelCommand Members

	    public override string Key
		{
			get { return KEY; }
		}

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            // The parameter must be a boxed double; any other type throws InvalidCastException.
            model.CellBeam.FENVAVIAAutomateOptions.Clearance = (double)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
