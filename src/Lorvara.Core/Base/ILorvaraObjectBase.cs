using System.Collections.Generic;
using Lorvara.Core.Interfaces;

namespace Lorvara.Core.Base
{
  /// <summary>
  /// A model object: identity, a change event, and a copy that keeps shared references once.
  /// </summary>
  public interface ILorvaraObjectBase : ILorvaraDataObject
  {
    event LorvaraCommDelegates.LorvaraChangeEventHandler Changed;

    /// <summary>
    /// Copies this object; an object already in the map is not copied again but taken from it.
    /// </summary>
    ILorvaraObjectBase Clone(IDictionary<ILorvaraObjectBase, ILorvaraObjectBase> map);
  }

  /// <summary>
  /// A material of a cross section.
  /// </summary>
  public interface ILorvaraMaterial : ILorvaraObjectBase
  {
  }
}
