using Lorvara.Core.Enums;

namespace Lorvara.Core.Model
{
    /// <summary>
    /// Section properties of a cross section; it adds no member of its own.
    /// </summary>
    public interface ILorvaraSectionProperty
    {
    }

    /// <summary>
    /// The kind of a design check; it adds no member of its own.
    /// </summary>
    public interface ILorvaraDesignCheckType
    {
    }

    /// <summary>
    /// A slab of a given type.
    /// </summary>
    public interface ILorvaraSlab
    {
        LorvaraSlabType SlabType { get; }
    }

    /// <summary>
    /// A concrete slab: concrete, mesh, for precast units their reinforcement, and openings
    /// given as parallel arrays.
    /// </summary>
    public interface ILorvaraConcreteSlab : ILorvaraSlab
    {
        bool SetSlabOpenings(int openingNo, double[] left, double[] bottom, double[] length, double[] width, LorvaraSlabOpeningSide[] side);
        bool GetSlabOpenings(out int openingNo, out double[] left, out double[] bottom, out double[] length, out double[] width, out LorvaraSlabOpeningSide[] side);
        string ConcreteGrade { get; set; }
        double CubeStrength { get; set; }
        double CylinderStrength { get; set; }
        double Depth { get; set; }
        double OverAllDepth { get; }
        double ConcreteWetDensity { get; set; }
        double ConcreteDryDensity { get; set; }
        double AlphaS { get; set; }
        double AlphaL { get; set; }
        string MeshType { get; set; }
        double Meshpy { get; set; }
        double MeshArea { get; set; }
        LorvaraConcreteType ConcreteType { get; set; }
        bool EnPlugType { get; set; }
        double BearingLength { get; set; }
        double PCUBarDia { get; set; }
        double PCUBarCentres { get; set; }
        double PCUReinfYield { get; set; }
        string PCUMeshArea { get; set; }
        LorvaraPCUReinfType PCUReinfType { get; set; }
        double GetInsituConcreteWeight();
        double GetInsituConcreteWeight(double depth);
    }
}
