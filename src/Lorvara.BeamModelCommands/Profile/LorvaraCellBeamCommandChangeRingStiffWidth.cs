/*
 * Sets the ring stiffener width on the profile from a boxed double, and names only ProfileData in
 * the result.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeRingStiffWidth
        : LorvaraCellBeamModelCommand
    {
        /// <summary>
        /// The key is the profile's __RingStiffWidth constant, so it always equals that constant's
        /// value.
        /// </summary>
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__RingStiffWidth;

        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            model.GetProfile().RingStiffWidth = (double)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
