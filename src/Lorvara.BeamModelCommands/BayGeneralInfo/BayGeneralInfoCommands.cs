/*
 * Three commands edit a bay's descriptive fields on a LorvaraSingleBeamModel, and each casts its
 * untyped parameter to the type it needs. Each Execute writes straight to the model. The first two
 * report BayGeneralData as the changed group, while the annex command returns null.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamModelCommands.ModelCommands.BayGeneralInfo;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Model;

namespace Lorvara.BeamModelCommands.ModelCommands.BayGeneralInfo
{
    public class LorvaraCellBeamCommandChangeBayGeneralInto : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeBayGeneralInto";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The cast requires a string array, and elements 1 to 7 are read in order. An array
            // shorter than eight entries throws IndexOutOfRangeException, and any fields read
            // before the missing index are already written at that point.
            string[] parms = (string[])parameter;

            model.Description = parms[1];
            model.CompanyName = parms[2];
            model.ClientName = parms[3];
            model.Reference = parms[4];
            model.JobNo = parms[5];
            model.Engineer = parms[6];
            model.Revision = parms[7];

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.BayGeneralData);
        }
    }

    public class LorvaraCellBeamCommandChangeBayName : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ChangeBayName ";

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {

            model.Name = (string)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.BayGeneralData);
        }
    }

    public class LorvaraCellBeamCommandChangeECAnnex : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSingleBeamModel.__ECAnnexType;

        public override string Key
        {
            get { return KEY; }
        }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Returns null instead of a results object, so no data group is reported for this
            // change.
            model.ECAnnexType = (LorvaraECAnnexType)parameter;
            return null;
        }
    }
}
