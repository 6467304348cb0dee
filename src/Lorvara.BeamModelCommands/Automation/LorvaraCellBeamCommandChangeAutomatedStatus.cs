/*
 * Turns automation on or off from a bool parameter, and refuses to turn it on unless both the top
 * and bottom section grades are S355. When automation ends up on and the profile is not ribbon
 * cut, the profile is reset to ribbon cutting. The results always list both automate and profile
 * data.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;

namespace Lorvara.BeamModelCommands.ModelCommands.Automation
{
	public class LorvaraCellBeamCommandChangeAutomatedStatus : LorvaraCellBeamModelCommand
	{
		#region Public Static Fields

        public static readonly string KEY = LorvaraCellBeamProfileAutomateOptionsBase.__AutomatedStatus;

	    #endregion

        #region ICellBeamModelCommand Members

	    public override string Key
		{
			get { return KEY; }
		}

		public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
		{
            var setStatus = (bool)parameter;
            if (setStatus)
			{
			    var grade = SteelGrade.S355;
                // The grade check runs only when enabling, so turning automation off never throws,
                // whatever the grades.
                if (model.GetProfile().TopSecGradeType != grade ||
                    model.GetProfile().BotSecGradeType != grade)
				{
					throw new LorvaraCellBeamCommandException("S355 should be used for automation.", "Invalid input", Key);
				}
			}
            model.CellBeam.AutomateOptions.AutomatedStatus = setStatus;
            // The stored flag is read back, so this branch runs only when enabling.
            if (model.CellBeam.AutomateOptions.AutomatedStatus && model.GetProfile().CuttingType != LorvaraCellBeamProfileCuttingType.RibbonCut)
			{
				ResetProfileToRibbonCutting(model);
			}

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.AutomateData, LorvaraCellBeamModelDataGroups.ProfileData);
		}

		#endregion

	}
}
