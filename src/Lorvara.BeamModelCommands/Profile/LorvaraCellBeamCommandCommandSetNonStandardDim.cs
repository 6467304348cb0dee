/*
 * Sets non-standard section dimensions from an eight-element object array. It then revises the
 * deck voids and the EnPlug type, and names profile and slab data in the result.
 */
namespace Lorvara.BeamModelCommands.ModelCommands.Profile
{
    using Lorvara.CellbeamModel.ModelData.Bay;
    using Lorvara.CellbeamModel.ModelExtensions;
    using Lorvara.Core.Enums;

    public class LorvaraCellBeamCommandCommandSetNonStandardDim
        : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "CommandSetNonStandardDim";
        public override string Key { get { return KEY; } }

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // Every element must be a boxed double, and the elements are passed to SetSecDim in
            // index order 0 to 7. An array shorter than eight throws IndexOutOfRangeException
            // before SetSecDim is called.
            object[] dim = (object[])parameter;

            model.GetProfile().SetSecDim(
                (double)dim[0],
                (double)dim[1],
                (double)dim[2],
                (double)dim[3],
                (double)dim[4],
                (double)dim[5],
                (double)dim[6],
                (double)dim[7]);

            this.ReviseDeckVoids(model);

            this.ReviseEnPlugType(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.ProfileData,
                LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
