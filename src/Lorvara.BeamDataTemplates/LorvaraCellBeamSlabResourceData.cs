using Lorvara.Core.Enums;
using System.Linq;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamSlabResourceData
    {
        /// <summary>
        /// Set the slab type first, because other fields depend on it.
        /// </summary>
        public LorvaraSlabType SlabType;  // do this first coz it might change stuff

        /// <summary>
        /// Expected to be null when the slab uses precast units. PCData then describes the section
        /// instead.
        /// </summary>
        public LorvaraCellBeamSteelDeckResourceData Deck;    // null if prestressed concrete unit type

        // PC
        public LorvaraCellBeamPCUnitResourceData PCData;   // if not null then a PC XSec is in use

        public double ConcreteWetDensity;
        public double ConcreteDryDensity;

        public double Depth;   // of the concrete slab ignoring upwards contribution from steel deck

        public LorvaraConcreteType ConcreteType;  // normal or liteweight
        public double Meshpy;   // yeild stress
        public double MeshArea;

        public double CubeStrength;
        public double CylinderStrength;
        public string ConcreteGrade;
        
        public double AlphaS;  //Plastic Moment Reduction Factor
        public double AlphaL;  //Plastic Moment Reduction Factor
        public bool EnPlugType;   // else is 47mm pull out

        public double BearingLength;

        public double PCUBarDia;
        public double PCUBarCentres;
        public double PCUReinfYield; // Yield (N/mm²)
        /// <summary>
        /// Stored as text, unlike MeshArea, which is a double, so it must be parsed before use in
        /// any calculation.
        /// </summary>
        public string PCUMeshArea; // meshy mm²/m
        public LorvaraPCUReinfType PCUReinfType;    // mesh or Bar


        public LorvaraCellBeamSlabResourceData()
        {
        }

    }
}
