/*
 * Sets the profile's cutting type. When the new type is Rib, it resets the profile for ribbon
 * cutting before the top flange restraint is revised.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeCuttingType
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__CuttingType;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.GetProfile().CuttingType = (LorvaraCellBeamProfileCuttingType)parameter;

            // The check reads the property back after the assignment, so only Rib triggers the
            // reset. Every other type goes straight to the restraint revision.
            if (model.GetProfile().CuttingType == LorvaraCellBeamProfileCuttingType.Rib)
                this.ResetProfileToRibbonCutting(model);

            this.ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
