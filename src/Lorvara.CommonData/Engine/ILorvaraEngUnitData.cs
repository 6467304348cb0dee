using System;
using Lorvara.Core.Enums;

namespace Lorvara.CommonData.Engine
{
    /// <summary>
    /// One beam unit between a left and a right cross section, used for web-post checks when
    /// ChkWebPost is set.
    /// </summary>
    public interface ILorvaraEngUnitData
    {
        int Index { get; }

        LorvaraEngUnitDataType Type { get; set; }

        /// <summary>
        /// Returns reference to left cross section of this unit
        /// </summary>
        ILorvaraEngSecData LeftCrossSection { get; }

        /// <summary>
        /// Returns reference to right cross section of this unit
        /// </summary>
        ILorvaraEngSecData RightCrossSection { get; }
        /// <summary>
        /// will be -1 for (-side)
        /// </summary>
        ILorvaraEngSecData[] AdjacentSections { get; set; }	// will be -1 for (-side)

        /// <summary>
        /// check web post
        /// </summary>
        bool ChkWebPost { get; set; }	//check web post

        // ... key section
        ILorvaraEngSecData MainSec { get; set; }
        ILorvaraEngSecData OtherSec { get; set; }

        // ... unit parameters
        double Mel { get; set; }
        double Mh0 { get; set; }

        double UnitDseff { get; set; }
        bool MainSecIsKeySec { get; set; }
        bool IsCompression { get; set; }
        double Vh { get; set; }
        /// <summary>
        /// Vh_ is a separate value from Vh, so set each one explicitly.
        /// </summary>
        double Vh_ { get; set; }
        double Vh_ed_min { get; }
        double del_C { get; }
        double Vh_postL { get; set; }
        double Vh_postR { get; set; }
        /// <summary>
        /// When set, the sign of Vh is flipped before it is used.
        /// </summary>
        bool Reverse_Vh_Sign { get; set; }
        double CellSpacing { get; set; }
        double WebPostWidth { get; set; }
        bool IsClosedSpaced { get; set; }
        bool Ignore { get; set; }
        bool IsMid { get; set; }
    }
}
