using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// Elastic properties of one section or tee; rx and ry are read-only, unlike the settable
    /// properties.
    /// </summary>
    public interface ILorvaraCellEngineSectionElasticProperty
    {
        /// <summary>
        /// Total area used for the elastic properties.
        /// </summary>
        double Atot { get; set; }

        /// <summary>
        /// Elastic Section Modulus in x direction
        /// </summary>
        double Zx { get; set; }

        /// <summary>
        /// Elastic Centroidal Axis at position y
        /// </summary>
        double yet { get; set; }

        /// <summary>
        /// Elastic Centroidal Axis at position y
        /// </summary>
        double yeb { get; set; }

        /// <summary>
        /// Moment of Inertia about bending axis
        /// </summary>
        double Iyy { get; set; }

        /// <summary>
        /// Moment of Inertia about x axis
        /// </summary>
        double Ixx { get; set; }

        /// <summary>
        /// Elastic centroidal axis at position x
        /// </summary>
        double x { get; set; }

        /// <summary>
        /// Top section modulus
        /// </summary>
        double Zt { get; set; }

        /// <summary>
        /// Bottom section modulus
        /// </summary>
        double Zb { get; set; }

        /// <summary>
        /// Elastic Section Modulus in y direction
        /// </summary>
        double Zy { get; set; }

        /// <summary>
        /// Section torsional buckling parameter of the T-section in respect to weak axis
        /// </summary>
        double ry { get; }

        /// <summary>
        /// Section torsional buckling parameter of the T-section in respect to strong axis
        /// </summary>
        double rx { get; }
    }
}
