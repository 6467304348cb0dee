using System;
using System.Collections.Generic;
using System.Linq;

namespace Lorvara.Core.Base
{
  /// <summary>
  /// An ordered list of items.
  /// </summary>
  public class LorvaraCollectionBase<T> : List<T>
  {
  }

  /// <summary>
  /// A list of model objects that is a model object itself: the changes of its items are changes
  /// of the collection, and clearing it is one change named __Clear.
  /// </summary>
  public class LorvaraObjCollectionBase<T> : LorvaraCollectionBase<T>, ILorvaraObjectBase
  {
    public static readonly string __Clear = "Clear";

    private readonly LorvaraObjectBase m_Identity = new LorvaraObjectBase();
    private List<ILorvaraObjectBase> m_ConnectedItems = new List<ILorvaraObjectBase>();

    private LorvaraCommDelegates.LorvaraChangeEventHandler m_Changed;

    /// <summary>
    /// Subscribing also connects to the items now held, however they were put in (a reader may
    /// fill the list through IList).
    /// </summary>
    public event LorvaraCommDelegates.LorvaraChangeEventHandler Changed
    {
      add { m_Changed += value; ConnectToItems(); }
      remove { m_Changed -= value; }
    }

    public LorvaraGUID GUID => m_Identity.GUID;
    public string SerializableGUID { get => m_Identity.SerializableGUID; set => m_Identity.SerializableGUID = value; }
    public long Id => m_Identity.Id;
    public string Name { get => m_Identity.Name; set => m_Identity.Name = value; }
    public string Description { get => m_Identity.Description; set => m_Identity.Description = value; }
    public DateTime LastModified { get => m_Identity.LastModified; set => m_Identity.LastModified = value; }

    /// <summary>
    /// Whether an item with this Id is in the collection.
    /// </summary>
    public bool Contains(long id)
    {
      return this.OfType<ILorvaraObjectBase>().Any(item => item.Id == id);
    }

    public new void Add(T item)
    {
      base.Add(item);
      ConnectToItems();
    }

    public new void AddRange(IEnumerable<T> items)
    {
      base.AddRange(items);
      ConnectToItems();
    }

    public new bool Remove(T item)
    {
      bool removed = base.Remove(item);
      ConnectToItems();
      return removed;
    }

    public new void RemoveRange(int index, int count)
    {
      base.RemoveRange(index, count);
      ConnectToItems();
    }

    public new void Clear()
    {
      var e = new LorvaraChangeEventArgs(GetType(), __Clear, ToArray(), new T[0]);
      base.Clear();
      ConnectToItems();
      OnItemChanged(this, e);
    }

    public ILorvaraObjectBase Clone(IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> map)
    {
      ILorvaraObjectBase done;
      if (map.TryGetValue(this, out done))
        return done;
      var copy = (LorvaraObjCollectionBase<T>)Activator.CreateInstance(GetType());
      map[this] = copy;
      copy.Name = Name;
      copy.Description = Description;
      copy.AddRange(this.Select(item => item is ILorvaraObjectBase ? (T)((ILorvaraObjectBase)item).Clone(map) : item).ToArray());
      return copy;
    }

    private void ConnectToItems()
    {
      m_ConnectedItems = LorvaraObjectSupport.Reconnect(m_ConnectedItems, this.OfType<ILorvaraObjectBase>(), OnItemChanged);
    }

    private void OnItemChanged(object sender, LorvaraChangeEventArgs e)
    {
      LastModified = DateTime.Now;
      m_Changed?.Invoke(sender, e);
    }
  }
}
