/*
 * Overwrites the model with the copy its output kept from before automation ran, so automation
 * changes are undone, and lists automate data as changed.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	public class LorvaraCellBeamCommandRestoreBackupData : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = "RestoreBackupData";

		#endregion

		#region ICellBeamModelCommand Members

		public override string Key
		{
			get { return KEY; }
		}

		public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            // The stored model is cast, so anything other than a LorvaraSingleBeamModel throws
            // InvalidCastException.
            var backup = (LorvaraSingleBeamModel) model.Output.GetBeforeAutoModel();
            backup.CopyMeTo(model, true, false);
			
			return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData);
		}

		#endregion
	}
}
