/*
 * Reads and writes the automated profile options, covering three automate choices, the automated
 * flag, depth, diameter, cell pitch, interface construction, clearance and studding. Instantiate
 * creates a default object, and ReadData then fills it. ReadData reads the fields in exactly the
 * order WriteData writes them, so the two lists must change together.
 */
using Lorvara.Core.Enums;
using Lorvara.Serialization.IO;
using Lorvara.CellbeamModel.ModelData;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamFENVAVIAProfileAutomateOptionsSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamFENVAVIAProfileAutomateOptionsSurrogate() : base(typeof(LorvaraCellBeamFENVAVIAProfileAutomateOptions)) { }

        public override object Instantiate(ILorvaraReader reader)
        {
            // The properties start at their defaults until ReadData assigns every serialized one.
            return new LorvaraCellBeamFENVAVIAProfileAutomateOptions();
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraCellBeamFENVAVIAProfileAutomateOptions options = (LorvaraCellBeamFENVAVIAProfileAutomateOptions)graph;
            // The base class reads the version entry before any field, so the field reads begin
            // after it.
            ReadVersion(r);

            // Each enum is read by passing its type and casting the result back; the three
            // automate options share one enum type.
            options.AutomatedDepthOption = (LorvaraCellBeamAutomateOptions)r.ReadEnum(typeof(LorvaraCellBeamAutomateOptions), "AutomatedDepthOption");
            options.AutomatedDiameterOption = (LorvaraCellBeamAutomateOptions)r.ReadEnum(typeof(LorvaraCellBeamAutomateOptions), "AutomatedDiameterOption");
            options.AutomatedPitchOption = (LorvaraCellBeamAutomateOptions)r.ReadEnum(typeof(LorvaraCellBeamAutomateOptions), "AutomatedPitchOption");
            options.AutomatedStatus = r.ReadBoolean("AutomatedStatus");
            options.Depth = r.ReadDouble("Depth");
            options.Diameter = r.ReadDouble("Diameter");
            options.CellPitch = r.ReadDouble("CellPitch");
            
            // A new field needs a read here and a write at the same position in WriteData.
            options.InterfaceConstruction = (LorvaraCellBeamFenvaviaInterfaceConstruction)r.ReadEnum(typeof(LorvaraCellBeamFenvaviaInterfaceConstruction), "InterfaceConstruction");
            options.Clearance = r.ReadDouble("Clearance");
            options.Studded = r.ReadBoolean("Studded");
            
            
            return options;
        }
     
        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraCellBeamFENVAVIAProfileAutomateOptions options = (LorvaraCellBeamFENVAVIAProfileAutomateOptions)graph;

            // Enum properties go through the writer's Write overloads and come back through
            // ReadEnum with the matching type.
            w.Write(options.AutomatedDepthOption, "AutomatedDepthOption");
            w.Write(options.AutomatedDiameterOption, "AutomatedDiameterOption");
            w.Write(options.AutomatedPitchOption, "AutomatedPitchOption");
            w.Write(options.AutomatedStatus, "AutomatedStatus");
            w.Write(options.Depth, "Depth");
            w.Write(options.Diameter, "Diameter");
            w.Write(options.CellPitch, "CellPitch");
            w.Write(options.InterfaceConstruction, "InterfaceConstruction");
            w.Write(options.Clearance, "Clearance");
            w.Write(options.Studded, "Studded");
        }
    }
}
