using Lorvara.BeamConfigurations;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    /// <summary>
    /// Sets the deck's trough spacing, recalculates the stud spacing that depends on it and then
    /// revises the deck voids.
    /// </summary>
    public class LorvaraCellBeamCommandChangeTroughSpacing : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSteelDeck.__TroughSpacing;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The parameter must be a boxed double.
            model.GetDeckSlab().Deck.TroughSpacing = (double)parameter;

            // This runs after the write, so GetTroughSpacing is called on the updated deck.
            LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement, 
                                                        model.GetSlabType(),
                                                        model.Side1Perpendicular, 
                                                        model.Side2Perpendicular,
                                                        model.FloorSide1Spacing, 
                                                        model.GetTroughSpacing());

            // The voids are revised after the studs; the command reports only the slab and stud
            // groups.
            ReviseDeckVoids(model);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData,
                                                 LorvaraCellBeamModelDataGroups.StudData);
        }
    }
}
