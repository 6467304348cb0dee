/*
 * Tests of the model object base and the enum and mesh helpers. A small Node model with two child
 * references shows how change events climb from child to parent and collection, how Clone copies a
 * shared child once, and whether CopyTo keeps or takes the GUID. Further tests cover string-enum
 * text and parsing through aliases, the section-type bit masks, and the mesh "name|area" lists.
 */
using System;
using System.Collections.Generic;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;
using Xunit;

namespace Lorvara.Tests
{
  public class CoreTests
  {
    /// <summary>
    /// A model object with two references that may point at one child, as the model classes hold them.
    /// </summary>
    private class Node : LorvaraObjectBase
    {
      /// <summary>
      /// Plain fields, so assigning them raises no event; after a child is replaced,
      /// ConnectToChildChangeEvents must be called again, as the first test does.
      /// </summary>
      public Node A, B;

      public Node(Node a = null, Node b = null)
      {
        A = a;
        B = b;
        // Without this call, child changes would not reach the parent, and the first assertion of
        // the first test would fail.
        ConnectToChildChangeEvents();
      }

      public Node() : this(null, null) { }

      /// <summary>
      /// Either entry may be null, since both references default to null.
      /// </summary>
      protected override List<ILorvaraObjectBase> GetRelatedChilderen() => new List<ILorvaraObjectBase> { A, B };

      /// <summary>
      /// Passing the same map to each child's Clone lets a child held by both A and B be copied
      /// once and shared in the copy.
      /// </summary>
      protected override ILorvaraObjectBase CopyData(ILorvaraObjectBase newObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> map)
      {
        base.CopyData(newObj, map);
        var to = (Node)newObj;
        to.A = (Node)A?.Clone(map);
        to.B = (Node)B?.Clone(map);
        return to;
      }

      /// <summary>
      /// With m_DeactivateChangeEvent set, the change inside raises no Changed event on this node.
      /// </summary>
      public void Quiet(Action change)
      {
        m_DeactivateChangeEvent = true;
        change();
        m_DeactivateChangeEvent = false;
      }
    }

    [Fact]
    public void ChildChangesReachTheParentUntilTheChildIsReplaced()
    {
      var child = new Node();
      var parent = new Node(child);
      var seen = new List<Tuple<object, string>>();
      parent.Changed += (s, e) => seen.Add(Tuple.Create(s, e.Name));

      // The parent re-raises the child's event with the child as sender and __Name as the name,
      // and becomes dirty.
      child.Name = "web";
      Assert.Equal(Tuple.Create((object)child, LorvaraObjectBase.__Name), Assert.Single(seen));
      Assert.True(parent.IsDirty);

      // The old child stays unheard after reconnecting, and the quiet rename adds nothing, so seen
      // still holds one entry.
      parent.A = new Node();
      parent.ConnectToChildChangeEvents();
      child.Description = "gone";
      parent.Quiet(() => parent.Name = "quiet");
      Assert.Single(seen);

      var items = new LorvaraObjCollectionBase<Node> { parent };
      var names = new List<string>();
      items.Changed += (s, e) => names.Add(e.Name);
      // A change on the parent's new child climbs two levels to the collection, before Clear adds
      // its own __Clear.
      parent.A.Name = "deep";
      items.Clear();
      Assert.Equal(new[] { LorvaraObjectBase.__Name, LorvaraObjCollectionBase<Node>.__Clear }, names);
    }

    [Fact]
    public void CloneCopiesASharedChildOnceAndListensToTheCopy()
    {
      var shared = new Node { Name = "flange" };
      var original = new Node(shared, shared) { Name = "beam" };

      var copy = (Node)original.Clone();

      Assert.Equal("beam", copy.Name);
      Assert.NotEqual(original.SerializableGUID, copy.SerializableGUID);
      Assert.Same(copy.A, copy.B);
      Assert.NotSame(shared, copy.A);
      Assert.Equal("flange", copy.A.Name);
      copy.OverrideModified(false);
      copy.A.Name = "changed";
      Assert.True(copy.IsDirty);
      Assert.Equal("flange", shared.Name);
    }

    [Fact]
    public void CopyToKeepsOrTakesTheGuid()
    {
      var from = new Node { Name = "from", Description = "d" };
      var to = new Node();
      string toGuid = to.SerializableGUID;

      // CopyTo with its default keeps the target's GUID; passing false takes the source's.
      from.CopyTo(to);
      Assert.Equal(new[] { "from", "d", toGuid }, new[] { to.Name, to.Description, to.SerializableGUID });

      from.CopyTo(to, false);
      Assert.Equal(from.SerializableGUID, to.SerializableGUID);
    }

    [Fact]
    public void StringEnumReadsTheAttributeThroughAliasesAndParsesItBack()
    {
      // The WBNonAutomatic alias gives the same text as UB.
      Assert.Equal("UB", LorvaraCrossSectionType.WBNonAutomatic.GetStringValue());
      Assert.Equal("UB", LorvaraStringEnum.GetStringValue(LorvaraCrossSectionType.UB));
      Assert.Equal("Eurocodes", LorvaraStringEnum.GetStringValue(LorvaraDesignCodeType.Eurocode));
      // Parse matches attribute text ignoring case; "netherlands" has no attribute match and falls
      // to Enum.Parse, and "Atlantis" makes Enum.Parse throw.
      Assert.Equal(LorvaraCrossSectionType.NonAdvanceUB, LorvaraStringEnum.Parse(typeof(LorvaraCrossSectionType), "UB"));
      Assert.Equal(LorvaraECAnnexType.Netherlands, LorvaraStringEnum.Parse(typeof(LorvaraECAnnexType), "netherlands"));
      Assert.Throws<ArgumentException>(() => LorvaraStringEnum.Parse(typeof(LorvaraECAnnexType), "Atlantis"));
    }

    [Fact]
    public void SectionTypeGroups()
    {
      // IsUB holds when every set bit lies within the UB mask, so a mix of UKC and AdvanceUKC
      // passes IsUC, while IsAdvanceUKCOnly needs exact equality.
      Assert.True(LorvaraCrossSectionType.AdvanceUKB.IsUB());
      Assert.False(LorvaraCrossSectionType.UC.IsUB());
      Assert.False(LorvaraCrossSectionType.RHSColdFormed.IsUB());
      Assert.True((LorvaraCrossSectionType.UKC | LorvaraCrossSectionType.AdvanceUKC).IsUC());
      Assert.False(LorvaraCrossSectionType.UC.IsAdvanceUKCOnly());
    }

    [Fact]
    public void MeshHelperReadsAreasAndListsTheAnnexMeshes()
    {
      Assert.Equal(393, LorvaraPCUMeshHelper.AsDouble("A393|393"));
      // A plain number has no '|', so LastIndexOf gives -1 and the whole string is parsed.
      Assert.Equal(392.7, "392.7".AsDouble());
      string first = LorvaraPCUMeshHelper.GetAllMeshList(LorvaraECAnnexType.UK)[0];
      Assert.Equal(first.Split('|')[0], LorvaraPCUMeshHelper.AsStrings(LorvaraECAnnexType.UK)[0]);
      Assert.Equal(new[] { "P188A", "P335A" }, LorvaraPCUMeshHelper.GetAMeshAsStrings(LorvaraECAnnexType.Netherlands));
      Assert.DoesNotContain("B283", LorvaraPCUMeshHelper.GetAMeshAsStrings(LorvaraECAnnexType.UK));
    }
  }
}
