/*
 * Sets the pitch automation option, then keeps the automate options consistent, with pitch and
 * diameter taking MaxWeb together or not at all.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	public class LorvaraCellBeamCommandChangeCellAutomatedPitchOption : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedPitchOption;

	    #endregion

        #region ICellBeamModelCommand Members

	    public override string Key
		{
			get { return KEY; }
		}

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            var options = model.CellBeam.AutomateOptions;
            options.AutomatedPitchOption = (LorvaraCellBeamAutomateOptions)parameter;

            // Choosing MaxWeb for pitch forces diameter to MaxWeb and depth to MinEdge; e.g. a
            // diameter of MinEdge becomes MaxWeb.
            if (options.AutomatedPitchOption == LorvaraCellBeamAutomateOptions.MaxWeb)
			{
                options.AutomatedDepthOption = LorvaraCellBeamAutomateOptions.MinEdge;
                options.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.MaxWeb;
			}
            else if (options.AutomatedDiameterOption == LorvaraCellBeamAutomateOptions.MaxWeb)
			{
                // Pitch is no longer MaxWeb, so diameter cannot keep MaxWeb alone and drops to
                // MinEdge; depth keeps its current value.
                options.AutomatedDiameterOption = LorvaraCellBeamAutomateOptions.MinEdge;
			}

			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

        #endregion
	}
}
