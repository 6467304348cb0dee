/*
 * Replaces the deep end depth of a tapered profile and keeps its shallow end depth.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeTaperedDeepDepth
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "TaperedDeepDepth";

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // For a profile that is not the tapered controller, this cast throws
            // InvalidCastException.
            LorvaraCellBeamTaperedGometryProfileController profile = (LorvaraCellBeamTaperedGometryProfileController)model.GetProfile();
            double shallowDepth, deepDepth;
            // Both depths are read first because SetTaperedDepth takes the pair. With shallow 400
            // and deep 600, a parameter of 700.0 writes (400, 700).
            profile.GetTaperedDepth(out shallowDepth, out deepDepth);
            deepDepth = (double)parameter;
            profile.SetTaperedDepth(shallowDepth, deepDepth);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
