/*
 * Represents a stretch of cell beam profile with a length and separate top and bottom sides, each
 * side carrying a cross section and left and right depths. Cross sections are queried per side.
 * Cloning deep-copies both sides and their cross sections, passing the same mapping dictionary to
 * each Clone call.
 */
using System.Collections.Generic;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Model;

namespace Lorvara.CellbeamModel.ModelData.Profiles
{
    [LorvaraObjectVersion("1.0", "")]
    public class LorvaraCellBeamProfileSegment : LorvaraObjectBase, ILorvaraProfileSegment
    {
        protected LorvaraCellBeamProfileSegmentSide m_BotSide;
        protected LorvaraCellBeamProfileSegmentSide m_TopSide;

        public LorvaraCellBeamProfileSegment()
        {
        }

        public LorvaraCellBeamProfileSegmentSide TopSide
        {
            get { return m_TopSide; }
            set { m_TopSide = value; }
        }

        public LorvaraCellBeamProfileSegmentSide BotSide
        {
            get { return m_BotSide; }
            set { m_BotSide = value; }
        }

        public double Length { get; set; }

        /// <summary>
        /// The base segment has no combined cross section and returns null; the method is virtual,
        /// so a derived segment can supply one.
        /// </summary>
        public virtual ILorvaraCrossSection GetCrossSectionAt(double location)
        {
            return null;
        }

        /// <summary>
        /// The location is ignored, because each side holds a single cross section for the whole
        /// segment.
        /// </summary>
        public virtual ILorvaraCrossSection GetTopCrossSectionAt(double location)
        {
            return m_TopSide.CorssSection;
        }

        public virtual ILorvaraCrossSection GetBotCrossSectionAt(double location)
        {
            return m_BotSide.CorssSection;
        }

        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            base.CopyData(NewObj, mapDict);
            LorvaraCellBeamProfileSegment part = (LorvaraCellBeamProfileSegment)NewObj;
            part.Length = Length;
            // Both sides are cloned unconditionally, so they must be set before a segment is
            // copied.
            part.m_TopSide = (LorvaraCellBeamProfileSegmentSide)m_TopSide.Clone(mapDict);
            part.m_BotSide = (LorvaraCellBeamProfileSegmentSide)m_BotSide.Clone(mapDict);
            return part;
        }
    }

    public class LorvaraCellBeamProfileSegmentSide : LorvaraObjectBase
    {
        public ILorvaraCrossSection CorssSection;
        public double LeftDepth;
        public double RightDepth;

        protected override ILorvaraObjectBase CreateInstance()
        {
            return new LorvaraCellBeamProfileSegmentSide();
        }

        protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase NewObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> mapDict)
        {
            base.CopyData(NewObj, mapDict);
            LorvaraCellBeamProfileSegmentSide part = (LorvaraCellBeamProfileSegmentSide)NewObj;
            part.LeftDepth = LeftDepth;
            part.RightDepth = RightDepth;
            // The cross section must be set and be an ILorvaraObjectBase, or the cast and the
            // Clone call fail.
            part.CorssSection = (ILorvaraCrossSection)((ILorvaraObjectBase)CorssSection).Clone(mapDict);
            return part;
        }
    }
}
