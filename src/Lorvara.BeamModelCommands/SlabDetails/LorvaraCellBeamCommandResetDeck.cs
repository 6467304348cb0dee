using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    /// <summary>
    /// Overwrites the current steel deck's data from the steel-deck resource data passed as the
    /// parameter. Only the slab group is reported as changed.
    /// </summary>
    public class LorvaraCellBeamCommandResetDeck : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = "ResetDeckFromAnother";

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The parameter must be LorvaraCellBeamSteelDeckResourceData or null; any other type
            // throws InvalidCastException. The deck object itself is kept and only its values are
            // reset.
            LorvaraCellBeamSlabDataFactory.ResetDeckFromResourceData(model.GetDeckSlab().Deck,
                                                                 (LorvaraCellBeamSteelDeckResourceData)parameter);
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
