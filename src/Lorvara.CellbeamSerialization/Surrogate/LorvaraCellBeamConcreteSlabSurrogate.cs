/*
 * Reads and writes the fields common to every concrete slab, and the deck and unit slab surrogates
 * call it first. Reading depends on the version. Version-1 data carries a Version string and has
 * none of the plug, bearing or reinforcement fields, and reinforcement data comes in one of two
 * layouts. Static flags on the serialization manager choose the layout, so they must match the
 * flags that were in force when the stream was written.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamConcreteSlabSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamConcreteSlabSurrogate(System.Type T) : base(T)
        {
        }

        #region serialization methods

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraConcreteSlabBase o = (LorvaraConcreteSlabBase)graph;

            ReadVersion(r);

            o.ConcreteGrade = r.ReadString("ConcreteGrade");
            o.CubeStrength = r.ReadDouble("CubeStrength");
            o.CylinderStrength = r.ReadDouble("CylinderStrength");
            o.Depth = r.ReadDouble("Depth");
            o.ConcreteWetDensity = r.ReadDouble("ConcreteWetDensity");
            o.ConcreteDryDensity = r.ReadDouble("ConcreteDryDensity");
            o.AlphaS = r.ReadDouble("AlphaS");
            o.AlphaL = r.ReadDouble("AlphaL");
            o.Meshpy = r.ReadDouble("Meshpy");
            o.MeshArea = r.ReadDouble("MeshArea");
            o.ConcreteType = (LorvaraConcreteType)r.ReadEnum(typeof(LorvaraConcreteType), "ConcreteType");
            // In version-1 data the stream goes straight from ConcreteType to the slab openings,
            // so these two properties keep their instantiated values.
            if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
            {
                o.EnPlugType = r.ReadBoolean("EnPlugType");
                o.BearingLength = r.ReadDouble("BearingLength");
            }
            o.SlabOpenings = (Core.Base.LorvaraObjCollectionBase<LorvaraSlabOpening>)r.ReadObject("SlabOpeningCollection");

            if (LorvaraCellbeamSerializationManager.After_SerializationVersion5 && !LorvaraCellbeamSerializationManager.SaveUsingSerV5)
            {
                o.PCUReinfType = (LorvaraPCUReinfType)r.ReadEnum(typeof(LorvaraPCUReinfType), "PCUReinfType");
                o.PCUBarDia = r.ReadDouble("PCUBarDia");
                o.PCUBarCentres = r.ReadDouble("PCUBarCentres");
                o.PCUReinfYield = r.ReadDouble("PCUReinfYield");
                o.PCUMeshArea = r.ReadString("PCUMeshArea");
                // The numeric mesh value is read only to step past it; PCUMeshArea keeps the
                // string form.
                _ = r.ReadDouble("PCUMeshAreaValue"); // Note: order of serialized fields in important: perhaps this is not encessary.
            }
            else if (LorvaraCellbeamSerializationManager.After_SerializationVersion1)
            {
                // Older reinforcement layout: only bar diameter, centres and yield are stored,
                // under different names, and the type is fixed to crControlled.
                o.PCUBarDia = r.ReadDouble("BarDia");
                o.PCUBarCentres = r.ReadDouble("BarCentres");
                o.PCUReinfYield = r.ReadDouble("BarYiled");
                o.PCUReinfType = LorvaraPCUReinfType.crControlled;
            }

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraConcreteSlabBase o = (LorvaraConcreteSlabBase)graph;

            w.Write(o.ConcreteGrade, "ConcreteGrade");
            w.Write(o.CubeStrength, "CubeStrength");
            w.Write(o.CylinderStrength, "CylinderStrength");
            w.Write(o.Depth, "Depth");
            w.Write(o.ConcreteWetDensity, "ConcreteWetDensity");
            w.Write(o.ConcreteDryDensity, "ConcreteDryDensity");
            w.Write(o.AlphaS, "AlphaS");
            w.Write(o.AlphaL, "AlphaL");
            w.Write(o.Meshpy, "Meshpy");
            w.Write(o.MeshArea, "MeshArea");
            w.Write(o.ConcreteType, "ConcreteType");
            // These two fields are written unconditionally. The reader expects them whenever
            // After_SerializationVersion1 is set.
            w.Write(o.EnPlugType, "EnPlugType");
            w.Write(o.BearingLength, "BearingLength");
            w.WriteObject(o.SlabOpenings, "SlabOpeningCollection");
            // SaveUsingSerV5 selects the older reinforcement layout, which matches the reader's
            // else-if branch: PCUReinfType and the mesh fields are dropped, and the bar fields
            // take different names. Otherwise the six-field layout is written, with the mesh area
            // stored both as a string and as the double from LorvaraPCUMeshHelper.AsDouble.
            if (LorvaraCellbeamSerializationManager.SaveUsingSerV5)
            {
                w.Write(o.PCUBarDia, "BarDia");
                w.Write(o.PCUBarCentres, "BarCentres");
                w.Write(o.PCUReinfYield, "BarYiled");
            }
            else
            {
                w.Write(o.PCUReinfType, "PCUReinfType");
                w.Write(o.PCUBarDia, "PCUBarDia");
                w.Write(o.PCUBarCentres, "PCUBarCentres");
                w.Write(o.PCUReinfYield, "PCUReinfYield");
                w.Write(o.PCUMeshArea, "PCUMeshArea");
                w.Write(LorvaraPCUMeshHelper.AsDouble(o.PCUMeshArea), "PCUMeshAreaValue");
            }
        }
        #endregion
    }
}
