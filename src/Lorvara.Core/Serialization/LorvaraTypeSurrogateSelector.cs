using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Lorvara.Serialization.Surrogates
{
  /// <summary>
  /// The registered surrogates, found by an object's exact type when writing and by the type id
  /// stored in the stream when reading. The Binder maps stored type names that no longer resolve.
  /// </summary>
  public class LorvaraTypeSurrogateSelector
  {
    public static readonly LorvaraTypeSurrogateSelector Default = new LorvaraTypeSurrogateSelector();

    private readonly Dictionary<Type, short> m_TypeIds = new Dictionary<Type, short>();
    private readonly Dictionary<short, ILorvaraSerializationSurrogate> m_Surrogates = new Dictionary<short, ILorvaraSerializationSurrogate>();

    public SerializationBinder Binder { get; set; }

    /// <summary>
    /// A type or an id registered twice is refused.
    /// </summary>
    public void Register(ILorvaraSerializationSurrogate surrogate, short typeId)
    {
      m_Surrogates.Add(typeId, surrogate);
      m_TypeIds.Add(surrogate.Type, typeId);
    }

    internal ILorvaraSerializationSurrogate GetSurrogate(Type type, out short typeId)
    {
      return m_TypeIds.TryGetValue(type, out typeId) ? m_Surrogates[typeId] : null;
    }

    internal ILorvaraSerializationSurrogate GetSurrogate(short typeId)
    {
      ILorvaraSerializationSurrogate surrogate;
      return m_Surrogates.TryGetValue(typeId, out surrogate) ? surrogate : null;
    }
  }
}
