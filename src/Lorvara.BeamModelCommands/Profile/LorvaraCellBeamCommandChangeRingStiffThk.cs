/*
 * Sets the ring stiffener thickness on the profile from a boxed double, with no follow-up
 * revisions.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeRingStiffThk
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffThk;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Unboxing needs an exact double: a boxed int throws InvalidCastException and null
            // throws NullReferenceException, both before the profile is touched.
            model.GetProfile().RingStiffThk = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
