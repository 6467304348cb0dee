/*
 * Serializes restraint data as the pair x and k, in that order, through ReadDirect and
 * WriteDirect. Unlike the surrogates that call ReadVersion, it reads no version string.
 */
using Lorvara.Core.Model;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamRestraintDataSurrogate : LorvaraCellBeamSerializationSurrogate
    {
        public LorvaraCellBeamRestraintDataSurrogate() : base(typeof(LorvaraRestraintData))
        {
        }
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraRestraintData();
        }

        #region serialization methods

        public override object ReadDirect(ILorvaraReader r, object graph)
        {
            LorvaraRestraintData o = (LorvaraRestraintData)graph;

            // Both values are doubles and are read in the order that WriteDirect writes them.
            o.x = r.ReadDouble("x");
            o.k = r.ReadDouble("k");

            return o;
        }

        public override void WriteDirect(ILorvaraWriter w, object graph)
        {
            LorvaraRestraintData o = (LorvaraRestraintData)graph;

            w.Write(o.x, "x");
            w.Write(o.k, "k");
        }

        #endregion
    }
}
