using System;
using Lorvara.Serialization.IO;

namespace Lorvara.Serialization.Surrogates
{
  /// <summary>
  /// A surrogate whose Read is ReadDirect on a new instance and whose Write is WriteDirect.
  /// </summary>
  public abstract class LorvaraSerializationSurrogate : LorvaraSerializationSurrogateBase, ILorvaraSerializationSurrogate
  {
    protected LorvaraSerializationSurrogate(Type type) : base(type)
    {
    }

    public abstract object Instantiate(ILorvaraReader reader);

    public abstract object ReadDirect(ILorvaraReader reader, object graph);

    public abstract void WriteDirect(ILorvaraWriter writer, object graph);

    public object Read(ILorvaraReader reader)
    {
      return ReadDirect(reader, Instantiate(reader));
    }

    public void Write(ILorvaraWriter writer, object graph)
    {
      WriteDirect(writer, graph);
    }
  }
}
