/*
 * Persists a beam's restraint details: default top, bottom and axial spacings, a restraint type
 * for each of those three positions, the three restraint-data arrays as nested objects, and a
 * top-flange auto-provision flag. ReadData consumes the version entry and reads these in the order
 * WriteData writes them. The exception is the flag, which is read only from files after
 * serialization version 3.
 */
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.Core.Model;
using Lorvara.Serialization.IO;
using System;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    /// <summary>
    /// Surrogate for <see cref="LorvaraBeamRestraints"/>
    /// </summary>
    internal class LorvaraCellBeamRestraintDetailsSurrogate : LorvaraCellBeamObjectSurrogate
    {
        /// <summary>
        /// Initializes this surrogate
        /// </summary>
        public LorvaraCellBeamRestraintDetailsSurrogate() : base(typeof(LorvaraBeamRestraints)) { }

        /// <summary>
        /// Instantiates an object
        /// </summary>
        /// <param name="reader">The reader</param>
        /// <returns>Instance</returns>
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraBeamRestraints();
        }

        /// <summary>
        /// Reads data
        /// </summary>
        /// <param name="r">Reader</param>
        /// <param name="graph">Object</param>
        /// <returns></returns>
        public override object ReadData(ILorvaraReader r, object graph)
        {
            var br = graph as LorvaraBeamRestraints;
            // Runs before the first field. The graph must be LorvaraBeamRestraints, or the first
            // assignment throws on a null reference.
            ReadVersion(r);

            br.DefaultTopSpacing = r.ReadDouble("DefaultTopSpacing");
            br.DefaultBottomSpacing = r.ReadDouble("DefaultBottomSpacing");
            br.DefaultAxialSpacing = r.ReadDouble("DefaultAxialSpacing");

            br.TopType = (Core.Enums.LorvaraBeamRestraintType)r.ReadEnum(typeof(Core.Enums.LorvaraBeamRestraintType), "TopType");
            br.BottomType = (Core.Enums.LorvaraBeamRestraintType)r.ReadEnum(typeof(Core.Enums.LorvaraBeamRestraintType), "BottomType");
            br.AxialType = (Core.Enums.LorvaraBeamRestraintType)r.ReadEnum(typeof(Core.Enums.LorvaraBeamRestraintType), "AxialType");

            // Each array is a nested object cast directly: a null result stays null, while an
            // object of another type throws InvalidCastException.
            br.Top = (LorvaraRestraintData[])r.ReadObject("TopRestraintArray");
            br.Bottom = (LorvaraRestraintData[])r.ReadObject("BottomRestraintArray");
            br.Axial = (LorvaraRestraintData[])r.ReadObject("AxialRestraintArray");

            // Older files lack this flag, so for them TopFlangeAutoProvision keeps the new
            // instance's value.
            if (LorvaraCellbeamSerializationManager.After_SerializationVersion3)
                br.TopFlangeAutoProvision = r.ReadBoolean("TopFlangeAutoProvision");

            return br;
        }
        
        /// <summary>
        /// Writes data
        /// </summary>
        /// <param name="w">Writer</param>
        /// <param name="graph">Object</param>
        public override void WriteData(ILorvaraWriter w, object graph)
        {
            var br = graph as LorvaraBeamRestraints;

            w.Write(br.DefaultTopSpacing, "DefaultTopSpacing");
            w.Write(br.DefaultBottomSpacing, "DefaultBottomSpacing");
            w.Write(br.DefaultAxialSpacing, "DefaultAxialSpacing");
            w.Write(br.TopType, "TopType");
            w.Write(br.BottomType, "BottomType");
            w.Write(br.AxialType, "AxialType");
            w.WriteObject(br.Top, "TopRestraintArray");
            w.WriteObject(br.Bottom, "BottomRestraintArray");
            w.WriteObject(br.Axial, "AxialRestraintArray");
            // Written unconditionally after the three arrays, the same place the reader expects
            // it.
            w.Write(br.TopFlangeAutoProvision, "TopFlangeAutoProvision");
        }
    }
}
