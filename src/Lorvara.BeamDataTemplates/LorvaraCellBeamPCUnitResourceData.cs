/*
 * Holds the catalogue identity, dimensions, weight and end shear resistance of one precast
 * concrete slab unit. Copy returns a separate instance built by a private constructor that copies
 * every property. All members are value types or strings, so a copy shares no mutable state with
 * its source.
 */
using System.Linq;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamPCUnitResourceData  // we are not part of the Bean Factory structure because our 'ids' are not unique
    {
        public LorvaraCellBeamPCUnitResourceData() { }

        /// <summary>
        /// Only Copy uses this constructor. All thirteen properties are assigned here, so a
        /// property added to the class must also be added here, or clones will carry its default
        /// value.
        /// </summary>
        LorvaraCellBeamPCUnitResourceData(LorvaraCellBeamPCUnitResourceData from)
        {
            UnitName = from.UnitName;
            PublicId = from.PublicId;
            Manufacturer = from.Manufacturer;
            Standard = from.Standard;
            UnitDepth = from.UnitDepth;
            UnitWeight = from.UnitWeight;
            CellBreadth = from.CellBreadth;
            CellDepth = from.CellDepth;
            CellPitch = from.CellPitch;
            EndShearRes = from.EndShearRes;
            UnitBreadth = from.UnitBreadth;
            CellEdgeDistance = from.CellEdgeDistance;
            ConcreteInfillWidth = from.ConcreteInfillWidth;
        }

        public int PublicId { get; set; }
        public string Manufacturer { get; set; }
        public string UnitName { get; set; }
        public double UnitDepth { get; set; }
        public double UnitWeight { get; set; }
        public double UnitBreadth { get; set; }
        public double CellBreadth { get; set; }
        public double CellDepth { get; set; }
        public double EndShearRes { get; set; }
        public double CellPitch { get; set; }
        public bool Standard { get; set; }
        public double CellEdgeDistance { get; set; }
        public double ConcreteInfillWidth { get; set; }
        /// <summary>
        /// Changing the returned copy never affects this instance, because every member is a value
        /// type or an immutable string.
        /// </summary>
        public LorvaraCellBeamPCUnitResourceData Copy()
        {
            return new LorvaraCellBeamPCUnitResourceData(this);
        }
    }
}
