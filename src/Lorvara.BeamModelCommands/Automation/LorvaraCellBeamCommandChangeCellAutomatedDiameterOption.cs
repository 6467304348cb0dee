using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	/// <summary>
	/// Sets the diameter automation option, then keeps the automate options consistent, with
	/// diameter and pitch taking MaxWeb together or not at all.
	/// </summary>
	public class LorvaraCellBeamCommandChangeCellAutomatedDiameterOption : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedDiameterOption;

	    #endregion

        #region ICellBeamModelCommand Members

	    public override string Key
		{
			get { return KEY; }
		}

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            var options = model.CellBeam.AutomateOptions;
            options.AutomatedDiameterOption = (LorvaraCellBeamAutomateOptions)parameter;

            // Choosing MaxWeb for diameter forces pitch to MaxWeb and depth to MinEdge; e.g. a
            // pitch of MinEdge becomes MaxWeb.
            if (options.AutomatedDiameterOption == LorvaraCellBeamAutomateOptions.MaxWeb)
			{
                options.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.MinEdge;
                options.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.MaxWeb;
			}
            else if (options.AutomatedPitchOption == LorvaraCellBeamAutomateOptions.MaxWeb)
			{
                // Diameter is no longer MaxWeb, so pitch cannot keep MaxWeb alone and drops to
                // MinEdge; depth keeps its current value.
                options.AutomatedPitchOption = LorvaraCellBeamAutomateOptions.MinEdge;
			}

			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
