/*
 * Serializes a concrete slab on profiled decking by adding deck fields after the shared concrete
 * slab fields from the base surrogate. Version-1 streams take a separate path that reads unnamed
 * values by position, reads the concrete fields inline and maps old deck names. Later streams read
 * named fields in the same order that WriteData writes them. The version checks come from static
 * flags on the serialization manager, so those flags must be set before ReadData runs.
 */
using Lorvara.CellbeamModel.ModelData.Composite;
using Lorvara.Core.Enums;
using Lorvara.ProductDataResources;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamConcreteDeckingSlabSurrogate : LorvaraCellBeamConcreteSlabSurrogate
    {
        public LorvaraCellBeamConcreteDeckingSlabSurrogate() : base(typeof(LorvaraConcreteDeckingSlab))
        {
        }

#region serialization methods

        public override object Instantiate(ILorvaraReader reader)
        {
            return new LorvaraConcreteDeckingSlab();
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraConcreteDeckingSlab o = (LorvaraConcreteDeckingSlab)graph;

            // Version-1 data skips base.ReadData entirely, because the older-build reader handles
            // the concrete slab fields itself.
            if(LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            {
                return ReadDataOlderBuilds(r, graph);
            }

            base.ReadData(r, graph);

            // From here the order mirrors WriteData field by field. Inserting or moving a field on
            // only one side shifts every later read.
            o.DeckPublicId = r.ReadInt32("DeckPublicId");
            o.DeckCountryId = r.ReadInt32("DeckCountryId");
            o.Country = (LorvaraCountry)r.ReadEnum(typeof(LorvaraCountry), "Country");
            o.ProppedDeck = r.ReadBoolean("ProppedDeck");
            o.StandardDeck = r.ReadBoolean("StandardDeck");

            o.Deck.Name = r.ReadString("Name");

            o.Deck.SheetThickness = r.ReadDouble("SheetThickness");
            o.Deck.YieldingStrength = r.ReadDouble("YieldingStrength");
            o.Deck.Continuous = r.ReadBoolean("Continuous");
            o.Deck.IncludeAsReinf = r.ReadBoolean("IncludeAsReinf");

            o.Deck.CrestWidth = r.ReadDouble("CrestWidth");

            // Streams up to version 4 hold a second crest width right after the first. Reading it
            // keeps the later fields aligned, and its value overwrites the first one.
            if (!LorvaraCellbeamSerializationManager.After_SerializationVersion4)
            {
                o.Deck.CrestWidth = r.ReadDouble("CrestWidth");
            }

            o.Deck.TroughWidth = r.ReadDouble("TroughWidth");
            o.Deck.TroughSpacing = r.ReadDouble("TroughSpacing");
            o.Deck.OverallDepthExcludingCrestStiffener = r.ReadDouble("OverallDepthExcludingCrestStiffener");
            o.Deck.OverallDepthIncludingCrestStiffener = r.ReadDouble("OverallDepthIncludingCrestStiffener");

            o.Deck.Weight = r.ReadDouble("Weight");

            o.DeckVoidsFilled = r.ReadBoolean("DeckVoidsFilled");

            return o;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraConcreteDeckingSlab o = (LorvaraConcreteDeckingSlab)graph;

            base.WriteData(w, graph);

            w.Write(o.DeckPublicId, "DeckPublicId");
            w.Write(o.DeckCountryId, "DeckCountryId");
            w.Write(o.Country, "Country");
            w.Write(o.ProppedDeck, "ProppedDeck");
            w.Write(o.StandardDeck, "StandardDeck");

            w.Write(o.Deck.Name, "Name");

            w.Write(o.Deck.SheetThickness, "SheetThickness");
            w.Write(o.Deck.YieldingStrength, "YieldingStrength");
            w.Write(o.Deck.Continuous, "Continuous");
            w.Write(o.Deck.IncludeAsReinf, "IncludeAsReinf");
            w.Write(o.Deck.CrestWidth, "CrestWidth");
            w.Write(o.Deck.TroughWidth, "TroughWidth");
            w.Write(o.Deck.TroughSpacing, "TroughSpacing");
            w.Write(o.Deck.OverallDepthExcludingCrestStiffener, "OverallDepthExcludingCrestStiffener");
            w.Write(o.Deck.OverallDepthIncludingCrestStiffener, "OverallDepthIncludingCrestStiffener");

            w.Write(o.Deck.Weight, "Weight");

            w.Write(o.DeckVoidsFilled, "DeckVoidsFilled");

        }

        /// <summary>
        /// Reads the version-1 layout, which has no field names, so every call depends only on
        /// position. It first discards a leading string. It reads Country and ConcreteType as
        /// objects rather than enums. It reads the concrete slab fields after the deck fields, the
        /// reverse of the newer layout.
        /// </summary>
        private static object ReadDataOlderBuilds(ILorvaraReader r, object graph)
        {
            LorvaraConcreteDeckingSlab o = (LorvaraConcreteDeckingSlab)graph;

            r.ReadString();
            o.DeckPublicId = r.ReadInt32();
            o.DeckCountryId = r.ReadInt32();
            o.Country = (LorvaraCountry)r.ReadObject();
            o.ProppedDeck = r.ReadBoolean();
            o.StandardDeck = r.ReadBoolean();
            // In this layout, deck names are translated by the resource manager, which also
            // receives StandardDeck, so StandardDeck must be read before this line.
            o.Deck.Name = LorvaraCellBeamStandardDeckResourceManager.MapDeckNameFromV8(r.ReadString(), o.StandardDeck);
            o.Deck.SheetThickness = r.ReadDouble();
            o.Deck.YieldingStrength = r.ReadDouble();
            o.Deck.Continuous = r.ReadBoolean();
            o.Deck.IncludeAsReinf = r.ReadBoolean();
            o.Deck.CrestWidth = r.ReadDouble();
            o.Deck.CrestWidth = r.ReadDouble(); // TopCrestWidth not needed;
            o.Deck.TroughWidth = r.ReadDouble();
            o.Deck.TroughSpacing = r.ReadDouble();
            o.Deck.OverallDepthExcludingCrestStiffener = r.ReadDouble();
            o.Deck.OverallDepthIncludingCrestStiffener = r.ReadDouble();
            o.Deck.Weight = r.ReadDouble();
            o.ConcreteGrade = r.ReadString();
            o.CubeStrength = r.ReadDouble();
            o.CylinderStrength = r.ReadDouble();
            o.Depth = r.ReadDouble();
            o.ConcreteWetDensity = r.ReadDouble();
            o.ConcreteDryDensity = r.ReadDouble();
            o.AlphaS = r.ReadDouble();
            o.AlphaL = r.ReadDouble();
            o.Meshpy = r.ReadDouble();
            o.MeshArea = r.ReadDouble();
            o.ConcreteType = (LorvaraConcreteType)r.ReadObject();
            // Slab openings come last in this layout and arrive as a nested object collection.
            o.SlabOpenings = (Core.Base.LorvaraObjCollectionBase<LorvaraSlabOpening>)r.ReadObject();

            return o;
        }

        #endregion
    }
}
