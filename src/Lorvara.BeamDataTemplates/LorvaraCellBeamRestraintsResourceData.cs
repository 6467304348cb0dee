/*
 * Groups the top, bottom and axial restraint settings of a cell beam, each as a type, a default
 * spacing and an array of ILorvaraRestraintData. The constructor sets all three types to Fixed and
 * creates each array with one element whose k is 1.0, so index 0 can be read before any caller
 * replaces an array.
 */
using Lorvara.Core.Enums;
using Lorvara.Core.Model;

namespace Lorvara.BeamDataTemplates
{
    public sealed class LorvaraCellBeamRestraintsResourceData
    {
        /// <summary>
        /// The constructor sets none of the three default spacings, so they stay 0.0 until a caller
        /// assigns them.
        /// </summary>
        public double DefaultAxialSpacing;
        public double DefaultBottomSpacing;
        public double DefaultTopSpacing;
        public ILorvaraRestraintData[] Axial;
        public LorvaraBeamRestraintType AxialType;
        public ILorvaraRestraintData[] Bottom;
        public LorvaraBeamRestraintType BottomType;
        public ILorvaraRestraintData[] Top;
        public LorvaraBeamRestraintType TopType;

        public LorvaraCellBeamRestraintsResourceData()
        {
            TopType = LorvaraBeamRestraintType.Fixed;
            BottomType = LorvaraBeamRestraintType.Fixed;
            AxialType = LorvaraBeamRestraintType.Fixed;
            // always 1 restraint per struct EXCEPT for strutting
            Axial = LorvaraRestraintData.CreateArray(1);
            Axial[0].k = 1.0;
            Bottom = LorvaraRestraintData.CreateArray(1);
            Bottom[0].k = 1.0;
            Top = LorvaraRestraintData.CreateArray(1);
            Top[0].k = 1.0;
        }

    }
}
