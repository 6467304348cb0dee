using System;

namespace Lorvara.Serialization.Surrogates
{
  /// <summary>
  /// Holds the type a surrogate serves.
  /// </summary>
  public abstract class LorvaraSerializationSurrogateBase
  {
    protected LorvaraSerializationSurrogateBase(Type type)
    {
      Type = type;
    }

    public Type Type { get; }
  }
}
