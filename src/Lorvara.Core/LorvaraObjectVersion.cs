/*
 * An attribute that tags a class or method with a version string and an optional description.
 * GetObjectVersion reads it back from a type and falls back to 1.0.
 */
using System;
using System.Reflection;

namespace Lorvara.Core
{
  [AttributeUsage(AttributeTargets.Class | AttributeTargets.Method)]
  public class LorvaraObjectVersion : System.Attribute
  {
    public const string DEFAULTVERSIONNUMBER = "1.0";

    /// <summary>
    /// Initialised here so that the parameterless constructor yields 1.0 and an empty description.
    /// </summary>
    private readonly string m_VersionNumber = DEFAULTVERSIONNUMBER;

    private readonly string m_Description = "";

    public LorvaraObjectVersion()
    {
    }

    public LorvaraObjectVersion(string versionNumber, string description = "")
    {
      m_VersionNumber = versionNumber;
      m_Description = description;
    }

    public string Description
    {
      get { return m_Description; }
    }

    public string VersionNumber
    {
      get { return m_VersionNumber; }
    }

    /// <summary>
    /// Get Object Version
    /// </summary>
    /// <param name="type"></param>
    /// <returns></returns>
    public static string GetObjectVersion(Type type)
    {
      //Get personal version attribute
      object[] attributes = type.GetCustomAttributes(false);
      // GetCustomAttributes(false) skips inherited attributes, so a derived class without its own
      // tag returns 1.0 even when its base class is tagged. If more than one tag is found, the
      // first one wins.
      foreach (Attribute attribute in attributes)
        if (attribute is LorvaraObjectVersion)
          return ((LorvaraObjectVersion)attribute).VersionNumber;

      //default version number if this attribute is not found
      return DEFAULTVERSIONNUMBER;
    }
  }
}
