/*
 * Stores whether the deck voids are filled on the deck slab itself rather than on its deck. No
 * other model data is revised, and a SlabData result is returned.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeDeckVoidsFilled : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraConcreteDeckingSlab.__DeckVoidsFilled;

        public override string Key
        {
            get
            {
                return KEY;
            }
        }

        public override LorvaraCellBeamCommandResults Execute(Lorvara.CellbeamModel.ModelData.Bay.LorvaraSingleBeamModel model, object parameter)
        {
            // The parameter must be a boxed bool; unboxing null throws.
            model.GetDeckSlab().DeckVoidsFilled = (bool)parameter;
            
            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
