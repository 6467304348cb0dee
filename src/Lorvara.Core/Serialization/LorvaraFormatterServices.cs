using System;
using System.Collections.Generic;

namespace Lorvara.Serialization
{
  /// <summary>
  /// Known types: enums that are written as objects by their type name and value, with no
  /// surrogate.
  /// </summary>
  public class LorvaraFormatterServices
  {
    public static readonly LorvaraFormatterServices Default = new LorvaraFormatterServices();

    private readonly Dictionary<string, Type> m_KnownTypes = new Dictionary<string, Type>();

    public void RegisterKnownType(Type type)
    {
      m_KnownTypes[type.FullName] = type;
    }

    internal bool IsKnownType(Type type)
    {
      return GetKnownType(type.FullName) == type;
    }

    internal Type GetKnownType(string typeName)
    {
      Type type;
      return m_KnownTypes.TryGetValue(typeName, out type) ? type : null;
    }
  }
}
