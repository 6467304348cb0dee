using System;
using Lorvara.Serialization.IO;

namespace Lorvara.Serialization.Surrogates
{
  /// <summary>
  /// Reads and writes the objects of one exact type. On load the framework calls Instantiate, then
  /// ReadDirect on the instance; Read and Write are the same two steps in one call.
  /// </summary>
  public interface ILorvaraSerializationSurrogate
  {
    Type Type { get; }

    object Instantiate(ILorvaraReader reader);

    object Read(ILorvaraReader reader);

    void Write(ILorvaraWriter writer, object graph);

    object ReadDirect(ILorvaraReader reader, object graph);

    void WriteDirect(ILorvaraWriter writer, object graph);
  }
}
