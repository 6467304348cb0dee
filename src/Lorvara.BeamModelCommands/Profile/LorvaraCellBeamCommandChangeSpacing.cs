/*
 * Sets the spacing of the openings in the beam profile and then brings the dependent data in line:
 * the opening count is reset and the top flange restraint is revised, and both the profile and the
 * restraint groups are reported. The tee flags are read before the spacing changes and are handed
 * to the count reset.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;

    /// <summary>
    /// Sets the opening spacing (double), then updates the opening count and top flange restraint.
    /// </summary>
    public class LorvaraCellBeamCommandChangeSpacing
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__Spacing;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Both flags are taken before the spacing is written, so ResetCellNo receives the
            // state from before the change.
            bool isTopTee = model.IsTeeSolidFlag(true);
            bool isBotTee = model.IsTeeSolidFlag(false);

            // The parameter must be a boxed double; a boxed int throws an InvalidCastException.
            model.GetProfile().Spacing = (double)parameter;

            this.ResetCellNo(model, isTopTee, isBotTee);

            // Runs after ResetCellNo, so the restraint is revised against the new spacing and
            // opening count.
            this.ReviseTopFlangeRestraint(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.RestraintsData);
        }
    }
}
