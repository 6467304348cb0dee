using System.Xml.Serialization;
using Lorvara.CommonData.Output;

namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// Analysis values at one section; Mi, PLi and VLi are SAValue pairs while the ULS fields are
    /// plain maxima.
    /// </summary>
    public interface ILorvaraEngSecSA
    {
        /// <summary>
        /// Euler Critical Moment for the member for Serviceability Limit State
        /// </summary>
        double Mcr { get; set; }        //Euler Critical Moment for the member for Serviceability Limit State
        double Ncr_Minor { get; set; }  //Euler Critical Load for the member for Serviceability Limit State for minor axis buckling
        double Ncr_Major { get; set; }  //Euler Critical Load for the member for Serviceability Limit State for major axis buckling
        double Mi_O_ULS { get; set; }   // Maximum internal bending moment on segment generated from ULS1 (serviceability)
        double Pi_O_ULS_G { get; set; } // Maximum internal axial force on segment generated from ULS1
        double Vi_O_ULS_G { get; set; } // Maximum internal vertical force on segment generated from ULS1
        SAValue Mi { get; set; }
        SAValue PLi { get; set; }
        SAValue VLi { get; set; }

        /// <summary>
        /// phi and its first and second derivatives along the span, matching the arrays in the
        /// analysis output.
        /// </summary>
        double phi { get; set; }
        double phi_dash { get; set; }
        double phi_dash_dash { get; set; }      
    }
}
