/*
 * Sets the propped-deck flag on the decking slab and then recomputes the beam's own Propped flag
 * from the model.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeProppedDeck : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraConcreteDeckingSlab.__ProppedDeck;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraConcreteDeckingSlab slab = model.GetDeckSlab();
            // The parameter must be a boxed bool.
            slab.ProppedDeck = (bool) parameter;

            // Propped is taken from UseBeamAsPropped after the deck flag is written, rather than
            // copied from the parameter.
            model.CellBeam.Propped = model.UseBeamAsPropped();

            return new LorvaraCellBeamCommandResults(
                LorvaraCellBeamModelDataGroups.SlabData,
                LorvaraCellBeamModelDataGroups.BeamGeneralData
            );
        }
    }
}
