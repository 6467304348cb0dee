/*
 * Replaces the openings of the model's concrete slab with ones described by five parallel arrays
 * in an object[] parameter: start X, start Y, end X, end Y and side.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.CellbeamModel.ModelExtensions;
using Lorvara.Core.Enums;

namespace Lorvara.BeamModelCommands.ModelCommands.SlabDetails
{
    public class LorvaraCellBeamCommandChangeSlabOpenings : LorvaraCellBeamModelCommand
    {
        public static readonly string KEY = LorvaraSlabBase.__SlabOpenings;

        public override string Key => KEY;

        public override LorvaraCellBeamCommandResults Execute(LorvaraSingleBeamModel model, object parameter)
        {
            LorvaraConcreteSlabBase slab = model.GetConcreteSlab();
            object[] obj = (object[])parameter;
            // The element order in obj is fixed: indices 0 to 3 are coordinate arrays and index 4
            // holds the sides.
            double[] startX = (double[])obj[0];
            double[] startY = (double[])obj[1];
            double[] endX = (double[])obj[2];
            double[] endY = (double[])obj[3];
            LorvaraSlabOpeningSide[] sides = (LorvaraSlabOpeningSide[])obj[4];
            // The count passed is startX.Length, so startX sets the number of openings; the other
            // arrays are passed as given.
            slab.SetSlabOpenings(startX.Length,startX,startY,endX,endY,sides);

            return new LorvaraCellBeamCommandResults(LorvaraCellBeamModelDataGroups.SlabData);
        }
    }
}
