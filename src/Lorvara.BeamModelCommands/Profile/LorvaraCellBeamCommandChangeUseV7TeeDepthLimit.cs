/*
 * Sets, from a boxed bool, whether the profile uses the V7 tee depth limit.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelData.Profiles.Types;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandChangeUseV7TeeDepthLimit
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraCellBeamSingleSegmentGeometryProfile.__UseV7TeeDepthLimit;
        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Only the flag is stored here. ChangeDiameter and SetSecTypeAndIndex read it later,
            // when they call UpdateTeeSectionMaxDepths.
            model.GetProfile().UseV7TeeDepthLimit = (bool)parameter;

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData);
        }
    }
}
