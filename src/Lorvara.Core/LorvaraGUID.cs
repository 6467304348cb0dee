/*
 * Wraps an identifier string and compares instances by ordinal string equality.
 */
using System;

namespace Lorvara.Core
{
  [Serializable]
  public struct LorvaraGUID
  {
    private string m_GUID;

    public bool IsNullOrEmpty
    {
      get { return String.IsNullOrEmpty(m_GUID); }
    }

    public void SetGUID(String str)
    {
      m_GUID = str;
    }

    public override String ToString()
    {
      return m_GUID;
    }

    public static bool operator ==(LorvaraGUID left, LorvaraGUID right)
    {
      // A default instance holds null, so two defaults are equal. A null and an empty string are
      // not equal, even though IsNullOrEmpty is true for both.
      return left.m_GUID == right.m_GUID;
    }

    public static bool operator !=(LorvaraGUID left, LorvaraGUID right)
    {
      return left.m_GUID != right.m_GUID;
    }

    public bool Equals(LorvaraGUID other)
    {
      return Equals(other.m_GUID, m_GUID);
    }

    public override bool Equals(object obj)
    {
      if (ReferenceEquals(null, obj)) return false;
      if (obj.GetType() != typeof(LorvaraGUID)) return false;
      return Equals((LorvaraGUID)obj);
    }

    public override int GetHashCode()
    {
      // Null hashes to 0, so default instances can still be used as keys.
      return m_GUID == null ? 0 : m_GUID.GetHashCode();
    }
  }
}
