/*
 * Persists a cell-beam profile's automation options: three automate-option enums for depth,
 * diameter and pitch, an automated-status flag, and the depth, diameter and cell-pitch values.
 * ReadData consumes the version entry, then reads the fields in exactly the order WriteData writes
 * them, so a field added later belongs at the same position in both methods. There are no version
 * branches, so every stored record is read as holding all seven fields.
 */
using Lorvara.CellbeamModel.ModelData;
using Lorvara.Core.Base;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    /// <summary>
    /// Surrogate for <see cref="LorvaraCellBeamProfileAutomateOptions"/>
    /// </summary>
    internal class LorvaraCellBeamProfileAutomateOptionsSurrogate : LorvaraCellBeamObjectSurrogate
    {
        /// <summary>
        /// Initializes an instance of LorvaraCellBeamProfileAutomateOptionsSurrogate
        /// </summary>
        public LorvaraCellBeamProfileAutomateOptionsSurrogate() : base(typeof(LorvaraCellBeamProfileAutomateOptions))
        { }

        /// <summary>
        /// Instantiates an instance
        /// </summary>
        /// <param name="reader">The reader to use</param>
        /// <returns>Instance</returns>
        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraCellBeamProfileAutomateOptions();
        }

        /// <summary>
        /// Reads instance data
        /// </summary>
        /// <param name="r">Reader</param>
        /// <param name="graph">Object</param>
        /// <returns>Instance</returns>
        public override object ReadData(ILorvaraReader r, object graph)
        {
            var options = graph as LorvaraCellBeamProfileAutomateOptions;
            // Must come first. A graph that is not this options type leaves options null, and the
            // next assignment throws.
            ReadVersion(r);
            options.AutomatedDepthOption = (Core.Enums.LorvaraCellBeamAutomateOptions)r.ReadEnum(typeof(Core.Enums.LorvaraCellBeamAutomateOptions), "AutomatedDepthOption");
            options.AutomatedDiameterOption = (Core.Enums.LorvaraCellBeamAutomateOptions)r.ReadEnum(typeof(Core.Enums.LorvaraCellBeamAutomateOptions), "AutomatedDiameterOption");
            options.AutomatedPitchOption = (Core.Enums.LorvaraCellBeamAutomateOptions)r.ReadEnum(typeof(Core.Enums.LorvaraCellBeamAutomateOptions), "AutomatedPitchOption");
            options.AutomatedStatus = r.ReadBoolean("AutomatedStatus");

            // The numeric values follow the three option enums and the status flag, matching the
            // write order below.
            options.Depth = r.ReadDouble("Depth");
            options.Diameter = r.ReadDouble("Diameter");
            options.CellPitch = r.ReadDouble("CellPitch");

            return options;
        }

        /// <summary>
        /// Writes instance data
        /// </summary>
        /// <param name="w">Writer</param>
        /// <param name="graph">The instance</param>
        public override void WriteData(ILorvaraWriter w, object graph)
        {
            var options = graph as LorvaraCellBeamProfileAutomateOptions;

            // Enums go through the writer's enum overload and are read back with ReadEnum against
            // the same enum type.
            w.Write(options.AutomatedDepthOption, "AutomatedDepthOption");
            w.Write(options.AutomatedDiameterOption, "AutomatedDiameterOption");
            w.Write(options.AutomatedPitchOption, "AutomatedPitchOption");
            w.Write(options.AutomatedStatus, "AutomatedStatus");

            w.Write(options.Depth, "Depth");
            w.Write(options.Diameter, "Diameter");
            w.Write(options.CellPitch, "CellPitch");
        }
    }
}
