using System;

namespace Lorvara.Serialization.IO
{
  /// <summary>
  /// Writes the fields of the current object. Null strings, arrays and objects are kept as null.
  /// </summary>
  public interface ILorvaraWriter
  {
    void Write(string value, string name);
    void Write(double value, string name);
    void Write(bool value, string name);
    void Write(int value, string name);
    void Write(DateTime value, string name);
    void Write(Enum value, string name);
    void Write(double[] value, string name);
    void Write(byte[] value, string name);

    /// <summary>
    /// An unnamed string field.
    /// </summary>
    void Write(string value);

    /// <summary>
    /// Raw bytes, read back by one Read(byte[], int, int) or, for four bytes, one ReadInt32().
    /// </summary>
    void Write(byte[] buffer, int offset, int count);

    /// <summary>
    /// An object through the surrogate of its exact type, a known type's value, null, or a
    /// reference to an object already written.
    /// </summary>
    void WriteObject(object graph, string name);
  }
}
