using System;

namespace Lorvara.Serialization.IO
{
  /// <summary>
  /// Reads the fields of the current object in the order they were written. A named read checks
  /// the stored name; an unnamed read takes the next field whatever its name.
  /// </summary>
  public interface ILorvaraReader
  {
    LorvaraSerializationContext Context { get; }

    string ReadString(string name);
    string ReadString();
    double ReadDouble(string name);
    double ReadDouble();
    bool ReadBoolean(string name);
    bool ReadBoolean();
    int ReadInt32(string name);

    /// <summary>
    /// Where the next field holds raw bytes, their first four bytes as an Int32.
    /// </summary>
    int ReadInt32();
    DateTime ReadDateTime(string name);
    double[] ReadDoubleArray(string name);
    byte[] ReadByteArray(string name);
    object ReadEnum(Type enumType, string name);
    object ReadObject(string name);
    object ReadObject();

    /// <summary>
    /// Reads the raw bytes of one Write(byte[], int, int) into buffer, and returns how many.
    /// </summary>
    int Read(byte[] buffer, int offset, int count);
  }
}
