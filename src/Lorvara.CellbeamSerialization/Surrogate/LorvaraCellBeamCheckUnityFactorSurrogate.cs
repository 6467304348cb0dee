/*
 * Lets a unity-factor check result round-trip with no stored fields. Instantiate creates a fresh
 * instance, ReadData takes nothing from the reader and returns that instance, and WriteData writes
 * nothing.
 */
using Lorvara.CommonData.Output;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamCheckUnityFactorSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamCheckUnityFactorSurrogate() : base(typeof(LorvaraCellEngineCheckUnityFactor))
        {
        }

        #region serialization methods

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellEngineCheckUnityFactor();
        }

        /// <summary>
        /// Nothing is written for this type, so reading also takes no fields and leaves the stream
        /// aligned for whatever follows.
        /// </summary>
        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraCellEngineCheckUnityFactor o = (LorvaraCellEngineCheckUnityFactor)graph;
            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellEngineCheckUnityFactor o = (LorvaraCellEngineCheckUnityFactor)graph;
        }

        #endregion
    }
}
