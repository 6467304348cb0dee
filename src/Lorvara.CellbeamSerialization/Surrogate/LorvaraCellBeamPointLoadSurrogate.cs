/*
 * Maps a point load to and from the serialized stream field by field. Instantiate creates an empty
 * load, ReadData fills it after the version entry, and WriteData stores value, location,
 * load-source id and load type in that order. Files at serialization version 1 hold no load type,
 * so the reader derives it from the load source, while the writer always emits it.
 */
using Lorvara.CellbeamModel.ModelData.Load;
using Lorvara.Core.Enums;
using Lorvara.Core.Model;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    /// <summary>
    /// Surrogate for <see cref="LorvaraPointLoad"/>
    /// </summary>
    internal class LorvaraCellBeamPointLoadSurrogate : LorvaraCellBeamObjectSurrogate
    {
        /// <summary>
        /// Initializes an instance of LorvaraCellBeamPointLoadSurrogate
        /// </summary>
        public LorvaraCellBeamPointLoadSurrogate() : base(typeof(LorvaraPointLoad))
        {
        }

        /// <summary>
        /// Instantiates an instance
        /// </summary>
        /// <param name="reader">The reader to use</param>
        /// <returns>Instance</returns>
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraPointLoad();
        }

        /// <summary>
        /// Reads data
        /// </summary>
        /// <param name="r">Reader</param>
        /// <param name="graph">Object</param>
        /// <returns>Object</returns>
        public override object ReadData(ILorvaraReader r, object graph)
        {
            var pl = graph as LorvaraPointLoad;
            // Runs before the first field is read. The graph must be a LorvaraPointLoad, or pl is
            // null and the first assignment throws.
            ReadVersion(r);

            pl.Value = r.ReadDouble("Value");
            pl.Location = r.ReadDouble("Location");
            // Only the id is stored, and GetSourceById maps it back to a source object.
            pl.LoadSource = LorvaraLoadSource.GetSourceById(r.ReadInt32("LoadSourceId"));

            if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
            {
                pl.LoadType = (LorvaraLoadType)r.ReadEnum(typeof(LorvaraLoadType), "LoadType");
            }
            else if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            {
                // Version 1 files have no LoadType entry, so the type starts as EnumNone and
                // becomes EnumConcentratedMoment only when the source is EndMoment or a subtype of
                // it. For versions that match neither check, LoadType keeps the value the new
                // instance started with.
                pl.LoadType = LorvaraLoadType.EnumNone;
                if (pl.LoadSource.IsEqualOrSubTypeOf(LorvaraLoadSource.EndMoment))
                    pl.LoadType = LorvaraLoadType.EnumConcentratedMoment;
            }

            return pl;
        }

        /// <summary>
        /// Writes data
        /// </summary>
        /// <param name="w">Writer</param>
        /// <param name="graph">Object</param>
        public override void WriteData(ILorvaraWriter w, object graph)
        {
            var pl = graph as LorvaraPointLoad;

            w.Write(pl.Value, "Value");
            w.Write(pl.Location, "Location");
            w.Write(pl.LoadSource.Id, "LoadSourceId");
            w.Write(pl.LoadType, "LoadType");

        }
    }
}
