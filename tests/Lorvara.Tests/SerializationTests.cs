/*
 * Round-trip tests for the surrogate-based XML serializer, run on a small graph whose items share
 * references and form a cycle. Each surrogate writes and reads its fields in the same order and
 * mostly under the same names. A derived surrogate handles its own field first and then calls the
 * base one. The static constructor registers the surrogates and the enum type once for the whole
 * class, while HolderSurrogate.HeaderOnly and the selector's Binder are shared static state that
 * tests change and restore in finally. Save and Load move the graph through UTF-8 text in memory,
 * so tests can edit the stored text before loading it.
 */
using System;
using System.IO;
using System.Runtime.Serialization;
using System.Text;
using Lorvara.Core.Base;
using Lorvara.Serialization;
using Lorvara.Serialization.IO;
using Lorvara.Serialization.Surrogates;
using Xunit;

namespace Lorvara.Tests
{
  public class SerializationTests
  {
    public enum Shade { Light, Dark }

    public class Item
    {
      public string Text;
      public double Number;
      public int Count;
      public bool Flag;
      public DateTime When;
      public Shade Shade;
      public double[] Values;
      public byte[] Data = new byte[0];
      public Item Link;
    }

    public class Special : Item
    {
      public string Extra;
    }

    public class Holder : LorvaraObjectBase
    {
      /// <summary>
      /// Tests point A and C at the same item to check that a shared reference is kept.
      /// </summary>
      public Item A, B, C;
    }

    private class ItemSurrogate : LorvaraSerializationSurrogate
    {
      public ItemSurrogate() : base(typeof(Item)) { }
      protected ItemSurrogate(Type type) : base(type) { }

      public override object Instantiate(ILorvaraReader r) { return new Item(); }

      public override object ReadDirect(ILorvaraReader r, object graph)
      {
        var o = (Item)graph;
        o.Text = r.ReadString("Text");
        o.Number = r.ReadDouble("Number");
        o.Count = r.ReadInt32("Count");
        o.Flag = r.ReadBoolean("Flag");
        o.When = r.ReadDateTime("When");
        o.Shade = (Shade)r.ReadEnum(typeof(Shade), "Shade");
        o.Values = r.ReadDoubleArray("Values");
        // The length is read back from four raw unnamed bytes before Data, which lets the array be
        // sized before Read fills it; this must follow the order WriteDirect uses.
        o.Data = new byte[r.ReadInt32()];
        r.Read(o.Data, 0, o.Data.Length);
        o.Link = (Item)r.ReadObject("Link");
        return o;
      }

      public override void WriteDirect(ILorvaraWriter w, object graph)
      {
        var o = (Item)graph;
        w.Write(o.Text, "Text");
        w.Write(o.Number, "Number");
        w.Write(o.Count, "Count");
        w.Write(o.Flag, "Flag");
        w.Write(o.When, "When");
        w.Write(o.Shade, "Shade");
        w.Write(o.Values, "Values");
        // The length goes out as four raw bytes just before the data itself, matching the unnamed
        // ReadInt32 in ReadDirect.
        w.Write(BitConverter.GetBytes(o.Data.Length), 0, 4);
        w.Write(o.Data, 0, o.Data.Length);
        w.WriteObject(o.Link, "Link");
      }
    }

    private class SpecialSurrogate : ItemSurrogate
    {
      public SpecialSurrogate() : base(typeof(Special)) { }

      public override object Instantiate(ILorvaraReader r) { return new Special(); }

      public override object ReadDirect(ILorvaraReader r, object graph)
      {
        ((Special)graph).Extra = r.ReadString();
        return base.ReadDirect(r, graph);
      }

      public override void WriteDirect(ILorvaraWriter w, object graph)
      {
        w.Write(((Special)graph).Extra);
        base.WriteDirect(w, graph);
      }
    }

    /// <summary>
    /// Fills the load's context when it is a Holder; with HeaderOnly it stops after the name, as
    /// CellbeamSerialization's project surrogate does.
    /// </summary>
    private class HolderSurrogate : LorvaraSerializationSurrogate
    {
      /// <summary>
      /// Static, so it affects every load in the class until it is reset; the test that sets it
      /// clears it in finally.
      /// </summary>
      public static bool HeaderOnly;

      public HolderSurrogate() : base(typeof(Holder)) { }

      public override object Instantiate(ILorvaraReader r)
      {
        // When the caller passes a Holder as the load context, that object is filled in place
        // instead of a new one.
        return r.Context.StreamingContext.Context as Holder ?? new Holder();
      }

      public override object ReadDirect(ILorvaraReader r, object graph)
      {
        var o = (Holder)graph;
        o.Name = r.ReadString("Name");
        if (HeaderOnly)
          return o;
        o.A = (Item)r.ReadObject("A");
        o.B = (Item)r.ReadObject("B");
        o.C = (Item)r.ReadObject("C");
        o.Tag = r.ReadObject("Tag");
        return o;
      }

      public override void WriteDirect(ILorvaraWriter w, object graph)
      {
        var o = (Holder)graph;
        w.Write(o.Name, "Name");
        w.WriteObject(o.A, "A");
        w.WriteObject(o.B, "B");
        w.WriteObject(o.C, "C");
        w.WriteObject(o.Tag, "Tag");
      }
    }

    private class OldNameBinder : SerializationBinder
    {
      public override Type BindToType(string assemblyName, string typeName)
      {
        // Any name other than the old one gives null, leaving it to the serializer to fail.
        return typeName == "Gone.OldShade" ? typeof(Shade) : null;
      }
    }

    static SerializationTests()
    {
      // Each surrogate is registered under its own number in the default selector, once per test
      // run.
      LorvaraTypeSurrogateSelector.Default.Register(new ItemSurrogate(), 30001);
      LorvaraTypeSurrogateSelector.Default.Register(new SpecialSurrogate(), 30002);
      LorvaraTypeSurrogateSelector.Default.Register(new HolderSurrogate(), 30003);
      // Tag holds a boxed Shade as a plain object, so the enum type is registered with the
      // formatter services as well.
      LorvaraFormatterServices.Default.RegisterKnownType(typeof(Shade));
    }

    private static Holder Sample()
    {
      var a = new Item
      {
        Text = "line 1\r\nline 2\n  <b>&amp;</b> \"ü\"\t",
        Number = 0.1 + 0.2,
        Count = -7,
        Flag = true,
        When = new DateTime(2024, 2, 29, 13, 45, 7, DateTimeKind.Utc).AddTicks(1234567),
        Shade = Shade.Dark,
        Values = new[] { 1e-300, -2.5, double.MaxValue },
        Data = new byte[] { 0, 255, 10 },
      };
      // An empty Extra beside a null Text and Values checks that empty strings and nulls stay
      // apart; a and b link to each other to form a cycle.
      var b = new Special { Extra = "", Number = 1.0 / 3, Link = a };
      a.Link = b;
      return new Holder { Name = "H", A = a, B = b, C = a, Tag = Shade.Light };
    }

    private static string Save(Holder h)
    {
      using (var ms = new MemoryStream())
      {
        LorvaraSerializationManager.Save(h, LorvaraSerializationManager.LorvaraSerializationType.Xml, "Holder", ms);
        return Encoding.UTF8.GetString(ms.ToArray());
      }
    }

    private static Holder Load(string text, Holder context = null, string rootName = "Holder")
    {
      using (var ms = new MemoryStream(Encoding.UTF8.GetBytes(text)))
        return LorvaraSerializationManager.Load<Holder>(ms, LorvaraSerializationManager.LorvaraSerializationType.XML, rootName, context);
    }

    [Fact]
    public void SaveThenLoadGivesAnEqualGraphAndTheSameText()
    {
      Holder h = Sample();
      string text = Save(h);
      Holder l = Load(text);

      // Saving the loaded graph must give the same text byte for byte, so the output depends only
      // on the graph.
      Assert.Equal(text, Save(l));
      Assert.Equal("H", l.Name);
      Assert.Equal(h.A.Text, l.A.Text);
      Assert.Equal(h.A.Number, l.A.Number);
      Assert.Equal(-7, l.A.Count);
      Assert.True(l.A.Flag);
      Assert.Equal(h.A.When, l.A.When);
      Assert.Equal(DateTimeKind.Utc, l.A.When.Kind);
      Assert.Equal(Shade.Dark, l.A.Shade);
      Assert.Equal(h.A.Values, l.A.Values);
      Assert.Equal(h.A.Data, l.A.Data);
      Assert.Equal(Shade.Light, l.Tag);
      // the derived type comes back through its own surrogate; nulls and empties stay apart
      var b = Assert.IsType<Special>(l.B);
      Assert.Equal("", b.Extra);
      Assert.Null(b.Text);
      Assert.Null(b.Values);
      Assert.Equal(1.0 / 3, b.Number);
      // shared references and the cycle are kept
      Assert.Same(l.A, l.C);
      Assert.Same(l.B, l.A.Link);
      Assert.Same(l.A, b.Link);
    }

    [Fact]
    public void LoadFillsTheContextInPlaceAndMayStopEarly()
    {
      string text = Save(Sample());
      var target = new Holder();
      // The returned holder is the context object itself, not a copy of it.
      Assert.Same(target, Load(text, target));
      Assert.Equal("H", target.Name);
      Assert.Same(target.A, target.C);

      HolderSurrogate.HeaderOnly = true;
      try
      {
        // With HeaderOnly set, the reading stops after Name, so A and the other items stay null.
        Holder header = Load(text);
        Assert.Equal("H", header.Name);
        Assert.Null(header.A);
      }
      finally
      {
        HolderSurrogate.HeaderOnly = false;
      }
    }

    [Fact]
    public void AWrongRootOrAnotherFormatIsRefused()
    {
      string text = Save(Sample());
      // Refused in turn: a different root name, input that is not XML, a holder missing its items
      // and Tag, and a renamed Name element, since fields are read by name.
      Assert.Throws<SerializationException>(() => Load(text, null, "Other"));
      Assert.Throws<SerializationException>(() => Load("PK\u0003\u0004 not xml"));
      Assert.Throws<SerializationException>(() => Load("<Holder><Name>H</Name></Holder>"));
      Assert.Throws<SerializationException>(() => Load(text.Replace("<Name>", "<Title>").Replace("</Name>", "</Title>")));
    }

    [Fact]
    public void AStoredTypeNameThatNoLongerResolvesGoesThroughTheBinder()
    {
      // The stored full type name of Shade is replaced, so it no longer resolves by itself when
      // loaded.
      string text = Save(Sample()).Replace(typeof(Shade).FullName, "Gone.OldShade");
      // The shared binder is saved here and restored in finally so that other tests see it
      // unchanged.
      SerializationBinder binder = LorvaraTypeSurrogateSelector.Default.Binder;
      try
      {
        LorvaraTypeSurrogateSelector.Default.Binder = null;
        Assert.Throws<SerializationException>(() => Load(text));
        LorvaraTypeSurrogateSelector.Default.Binder = new OldNameBinder();
        Assert.Equal(Shade.Light, Load(text).Tag);
      }
      finally
      {
        LorvaraTypeSurrogateSelector.Default.Binder = binder;
      }
    }
  }
}
