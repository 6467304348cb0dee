/*
 * Changes the opening diameter and refreshes the tee maximum depths for beams that are not
 * tapered. It then resets the cell number and revises the top flange restraint.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeDiameter
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__Diameter;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Both tee flags are read before the diameter changes, so ResetCellNo receives the
            // state the beam had under the old diameter.
            bool isTopTee = model.IsTeeSolidFlag(true);
            bool isBotTee = model.IsTeeSolidFlag(false);

            model.GetProfile().Diameter = (double)parameter;

            // Tapered beams skip this step. Other beams update the limits for the whole beam,
            // using the profile's current UseV7TeeDepthLimit setting.
            if (model.IsTapered() == false)
                model.GetProfile().UpdateTeeSectionMaxDepths(model.GetProfile().UseV7TeeDepthLimit, LorvaraCellBeamSectionPart.WholeBeam);

            this.ResetCellNo(model, isTopTee, isBotTee);

            this.ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
