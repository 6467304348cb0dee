/*
 * Sets the standard-deck flag on the decking slab and resets the deck details from template slab
 * data for the model's template, beam type, design code and annex. The stud spacing is then
 * recalculated for the resulting deck. The slab and stud groups are reported as changed.
 */
using Lorvara.BeamConfigurations;
using Lorvara.BeamDataTemplates;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeStandardDeck : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraConcreteDeckingSlab.__StandardDeck;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            // The flag is written before the slab is handed to ResetDeckDetails.
            model.GetDeckSlab().StandardDeck = (bool)parameter;
            // template model data for study
            LorvaraCellBeamSlabResourceData templateSlabData = Templates.GetTemplateSlabDetails(model.Template,
                                                                                            model.ModelBeamType,
                                                                                            model.DesignCode,
                                                                                            model.ECAnnexType);

            // SlabDetails is cast to LorvaraConcreteDeckingSlab, so this throws
            // InvalidCastException when the slab is of another kind.
            LorvaraCellBeamSlabDataFactory.ResetDeckDetails(
                (LorvaraConcreteDeckingSlab)model.SlabDetails,
                model.Template,
                model.ModelBeamType,
                model.DesignCode,
                model.ECAnnexType,
                templateSlabData);

            // This runs after the deck reset, so it is called with the trough spacing of the reset
            // deck.
            LorvaraCellBeamStudDataFactory.ResetStudSpacing(model.CellBeam.StudArrangement,
                                                        model.GetSlabType(), 
                                                        model.Side1Perpendicular, 
                                                        model.Side2Perpendicular,
                                                        model.FloorSide1Spacing, 
                                                        model.GetTroughSpacing());


            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData, LorvaraCellBeamModelDataGroups.StudData);
        }
    }
}
