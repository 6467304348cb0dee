using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading;
using Lorvara.Core.Utility;

namespace Lorvara.Core.Base
{
  /// <summary>
  /// Base of the model objects: identity (name, description, GUID, id), a change event that also
  /// carries the changes of the related children, and copies that keep shared references once.
  /// </summary>
  public class LorvaraObjectBase : ILorvaraObjectBase
  {
    public static readonly string __Name = LorvaraReflectProUtil.GetProName<LorvaraObjectBase>(s => s.Name);
    public static readonly string __Description = LorvaraReflectProUtil.GetProName<LorvaraObjectBase>(s => s.Description);

    private LorvaraGUID m_GUID = LorvaraObjectRegistry.NewGuid();
    private readonly long m_Id = LorvaraObjectSupport.NewId();
    private string m_Name = string.Empty;
    private string m_Description = string.Empty;
    private List<ILorvaraObjectBase> m_ConnectedChildren = new List<ILorvaraObjectBase>();
    private bool m_IsDirty;

    /// <summary>
    /// While true, OnChanged raises nothing and leaves the object unmodified.
    /// </summary>
    protected bool m_DeactivateChangeEvent;

    /// <summary>
    /// Raised on a change of this object or of one of its connected children; the sender is the
    /// object that changed.
    /// </summary>
    public event LorvaraCommDelegates.LorvaraChangeEventHandler Changed;

    public LorvaraGUID GUID
    {
      get { return m_GUID; }
    }

    public string SerializableGUID
    {
      get { return m_GUID.ToString(); }
      set { m_GUID.SetGUID(value); }
    }

    public long Id
    {
      get { return m_Id; }
    }

    public string Name
    {
      get { return m_Name; }
      set
      {
        if (m_Name != value)
        {
          var e = new LorvaraChangeEventArgs(GetType(), __Name, m_Name, value);
          m_Name = value;
          OnChanged(this, e);
        }
      }
    }

    public string Description
    {
      get { return m_Description; }
      set
      {
        if (m_Description != value)
        {
          var e = new LorvaraChangeEventArgs(GetType(), __Description, m_Description, value);
          m_Description = value;
          OnChanged(this, e);
        }
      }
    }

    public DateTime LastModified { get; set; }

    public object Tag { get; set; }

    /// <summary>
    /// True after a change, until OverrideModified sets it.
    /// </summary>
    public bool IsDirty
    {
      get { return m_IsDirty; }
    }

    public void OverrideModified(bool modified)
    {
      m_IsDirty = modified;
    }

    #region change events

    /// <summary>
    /// Raises a change of this object that names no member.
    /// </summary>
    protected virtual void OnChanged()
    {
      OnChanged(this, new LorvaraChangeEventArgs(GetType(), string.Empty, null, null));
    }

    protected virtual void OnChanged(object sender, LorvaraChangeEventArgs e)
    {
      if (m_DeactivateChangeEvent)
        return;
      m_IsDirty = true;
      LastModified = DateTime.Now;
      Changed?.Invoke(sender, e);
    }

    /// <summary>
    /// The objects whose changes are passed on as changes of this object.
    /// </summary>
    protected virtual List<ILorvaraObjectBase> GetRelatedChilderen()
    {
      return new List<ILorvaraObjectBase>();
    }

    /// <summary>
    /// Listens to the children GetRelatedChilderen gives now, and no longer to earlier ones.
    /// </summary>
    public void ConnectToChildChangeEvents()
    {
      m_ConnectedChildren = LorvaraObjectSupport.Reconnect(m_ConnectedChildren, GetRelatedChilderen(), OnChildChanged);
    }

    private void OnChildChanged(object sender, LorvaraChangeEventArgs e)
    {
      OnChanged(sender, e);
    }

    #endregion

    #region copies

    protected virtual ILorvaraObjectBase CreateInstance()
    {
      return (ILorvaraObjectBase)Activator.CreateInstance(GetType(), true);
    }

    /// <summary>
    /// Copies this object's data into newObj; references are copied through map, so an object met
    /// twice is copied once.
    /// </summary>
    protected virtual ILorvaraObjectBase CopyData(ILorvaraObjectBase newObj, IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> map)
    {
      var to = (LorvaraObjectBase)newObj;
      to.m_Name = m_Name;
      to.m_Description = m_Description;
      return newObj;
    }

    public ILorvaraObjectBase Clone(IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> map)
    {
      ILorvaraObjectBase copy;
      if (map.TryGetValue(this, out copy))
        return copy;
      copy = CreateInstance();
      map[this] = copy;
      CopyData(copy, map);
      ((LorvaraObjectBase)copy).ConnectToChildChangeEvents();
      return copy;
    }

    /// <summary>
    /// A copy with a GUID of its own.
    /// </summary>
    public virtual object Clone()
    {
      return Clone(LorvaraObjectSupport.NewMap());
    }

    /// <summary>
    /// Copies this object's data into an existing object, which keeps its own GUID.
    /// </summary>
    public virtual void CopyTo(ILorvaraObjectBase to)
    {
      var map = LorvaraObjectSupport.NewMap();
      map[this] = to;
      CopyData(to, map);
    }

    /// <summary>
    /// As CopyTo(to); the target then keeps its GUID when keepGuid, else takes this one's.
    /// </summary>
    public void CopyTo(ILorvaraObjectBase to, bool keepGuid)
    {
      string guid = to.SerializableGUID;
      CopyTo(to);
      to.SerializableGUID = keepGuid ? guid : SerializableGUID;
    }

    #endregion
  }

  /// <summary>
  /// What the object base and the object collection share: listening to children, copy maps.
  /// </summary>
  internal static class LorvaraObjectSupport
  {
    private static long s_LastId;

    /// <summary>
    /// Ids are unique among all model objects and collections of this run.
    /// </summary>
    internal static long NewId()
    {
      return Interlocked.Increment(ref s_LastId);
    }

    internal static List<ILorvaraObjectBase> Reconnect(List<ILorvaraObjectBase> old, IEnumerable<ILorvaraObjectBase> children, LorvaraCommDelegates.LorvaraChangeEventHandler handler)
    {
      foreach (var child in old)
        child.Changed -= handler;
      var now = children == null ? new List<ILorvaraObjectBase>() : children.Where(c => c != null).Distinct(ByReference.Instance).ToList();
      foreach (var child in now)
        child.Changed += handler;
      return now;
    }

    /// <summary>
    /// A copy map that tells objects apart by reference, whatever their Equals says.
    /// </summary>
    internal static IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> NewMap()
    {
      return new Dictionary<ILorvaraObjectBase, ILorvaraObjectBase>(ByReference.Instance);
    }

    private sealed class ByReference : IEqualityComparer<ILorvaraObjectBase>
    {
      internal static readonly ByReference Instance = new ByReference();
      public bool Equals(ILorvaraObjectBase x, ILorvaraObjectBase y) { return ReferenceEquals(x, y); }
      public int GetHashCode(ILorvaraObjectBase obj) { return RuntimeHelpers.GetHashCode(obj); }
    }
  }
}
