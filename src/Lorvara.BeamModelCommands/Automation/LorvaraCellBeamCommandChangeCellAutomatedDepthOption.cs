/*
 * Stores the chosen depth automation option on AutomateOptions and lists only automate data as
 * changed. Unlike the diameter and pitch option commands, it adjusts no other option. A depth
 * choice made after a MaxWeb diameter or pitch therefore replaces the MinEdge depth those commands
 * set.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	public class LorvaraCellBeamCommandChangeCellAutomatedDepthOption : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedDepthOption;

	    #endregion

        #region ICellBeamModelCommand Members

	    public override string Key
		{
			get { return KEY; }
		}

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            // The parameter must be a LorvaraCellBeamAutomateOptions value.
            model.CellBeam.AutomateOptions.AutomatedDepthOption = (LorvaraCellBeamAutomateOptions)parameter;
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
