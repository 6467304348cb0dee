/*
 * Creates point and distributed load objects from plain values and tags each with a load source
 * and load type.
 */
using Lorvara.Core.Enums;
using Lorvara.CellbeamModel.ModelData.Load;

namespace Lorvara.BeamConfigurations
{
    public class LorvaraCellBeamLoadFactory
    {
        public static LorvaraPointLoad CreateNewPointLoad(
            double value,
            double location,
            LorvaraLoadSource loadSource,
            LorvaraLoadType loadType
            )
        {
            // Value and location are stored as given, with no check against the span or the sign.
            LorvaraPointLoad load = new LorvaraPointLoad() { Value = value, Location = location };
            load.LoadSource = loadSource;
            load.LoadType = loadType;
            return load;
        }

        public static LorvaraDistributedLoad CreateNewDistributedLoad(
            double value1, double location1, double value2, double location2,
            LorvaraLoadSource loadSource,
            LorvaraLoadType loadType
            )
        {
            // The two value/location pairs are stored as passed. Their order and whether location1
            // lies before location2 are left to the caller.
            LorvaraDistributedLoad load = new LorvaraDistributedLoad()
            {
                Value1 = value1,
                Value2 = value2,
                Location1 = location1,
                Location2 = location2
            }; 
            load.LoadSource = loadSource;
            load.LoadType = loadType;
            return load;
        }
    }
}
