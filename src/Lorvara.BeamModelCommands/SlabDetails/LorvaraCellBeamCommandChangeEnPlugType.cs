/*
 * Sets the EnPlugType flag on the model's concrete slab from a boolean parameter and reports only
 * the slab data group.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeEnPlugType : LorvaraCellBeamModelCommand
    {
        /// <summary>
        /// The command key is the slab's own property-name constant.
        /// </summary>
        public static readonly string KEY = LorvaraConcreteSlabBase.__EnPlugType;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraConcreteSlabBase slab = model.GetConcreteSlab();
            // A parameter that is not a boxed bool throws on unboxing before anything changes.
            slab.EnPlugType = (bool)parameter;
            

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }

    }
}
