/*
 * Serializes a circular web opening as the shared web-opening fields handled by the base
 * surrogate, followed by two optional stiffener blocks. A boolean flag precedes each block, and
 * the block's fields appear only when its flag is true. Readers and writers must therefore keep
 * the same order: base fields, infill flag and data, then ring flag and data.
 */
using Lorvara.CellbeamModel.ModelData.Profiles;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamCircularWebOpeningSurrogate : LorvaraCellBeamWebOpeningBaseSurrogate
    {
        public LorvaraCellBeamCircularWebOpeningSurrogate() : base(typeof(LorvaraCellBeamCircularWebOpening))
        {
        }

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamCircularWebOpening();
        }

        #region serialization methods

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraCellBeamCircularWebOpening o = (LorvaraCellBeamCircularWebOpening)graph;

            base.ReadData(r, graph);

            // When the flag is false, no InfilStiff is created, so the property keeps whatever
            // value the freshly instantiated opening had.
            if(r.ReadBoolean("HasInfillStiff"))
            {
                o.InfilStiff = new LorvaraCellBeamInfilStiff();
                o.InfilStiff.InfilType = (LorvaraCellBeamWebOpeningInfilType)r.ReadEnum(typeof(LorvaraCellBeamWebOpeningInfilType), "InfilType");
                o.InfilStiff.Thickness = r.ReadDouble("InfilThickness");
            }

            if (r.ReadBoolean("HasRingStiff"))
            {
                o.RingStiff = new LorvaraCellBeamRingStiff();
                o.RingStiff.Thickness = r.ReadDouble("RingThickness");
                o.RingStiff.Width = r.ReadDouble("RingWidth");
            }

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellBeamCircularWebOpening o = (LorvaraCellBeamCircularWebOpening)graph;

            base.WriteData(w, graph);

            // Example: an opening with only a ring stiffener writes false for HasInfillStiff, then
            // true for HasRingStiff, then RingThickness and RingWidth.
            bool hasInfilStiff = o.HasInfillStiff();
            w.Write(hasInfilStiff, "HasInfillStiff");
            if (hasInfilStiff)
            {
                w.Write(o.InfilStiff.InfilType, "InfilType");
                w.Write(o.InfilStiff.Thickness, "InfilThickness");
            }

            bool hasRingStiff = o.HasRingStiff();
            w.Write(hasRingStiff, "HasRingStiff");
            if (hasRingStiff)
            {
                w.Write(o.RingStiff.Thickness, "RingThickness");
                w.Write(o.RingStiff.Width, "RingWidth");
            }
        }

        #endregion
    }
}
