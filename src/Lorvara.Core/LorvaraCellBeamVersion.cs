/*
 * Holds the version constants, builds product name strings from them and works out the working
 * scope. WorkingScope depends on the ForceDalrezoScope override and on DalrezoScopeAvailable,
 * which reads a key file beside the assembly once and caches the answer. GetTitle and
 * GetFullProductName read WorkingScope, so the first call to either may read that file.
 */
using System;
using System.Reflection;
using System.IO;

namespace Lorvara.Core
{
  public sealed class LorvaraCellBeamVersion
  {
    /// <summary>
    /// VERSION matches AppMajorVersion.AppMinorVersion.AppRevision (10.3.1), and MAJORVERSION
    /// matches its first two parts. They are separate values, so a version change must update both
    /// places.
    /// </summary>
    public static readonly string VERSION = "10.3.1";

    public static readonly string MAJORVERSION = "10.3";

    public static readonly string IssueDate = "";

    /* !!!! Do not modify these items !!!*/
    public static readonly string LastOpenableFileBuild = "48";
    public static readonly string Manufacturer = "Contoso Engineering";
    /// <summary>
    /// The year is read once, when the type is first initialised.
    /// </summary>
    public static readonly string CopyRightText = "Copyright © 1989-" + DateTime.Today.Year;

    /// <summary>
    ///Update every new build with the new build number and date *uses the current year*.    
    /// </summary>
    public const string AppMajorVersion = "10";

    public const string AppMinorVersion = "3";

    public const string AppRevision = "1";

    public const string BuildNo = "170";
    /// <summary>
    /// Built at compile time: "10" + "." + "3" + "." + "1" + "." + "170" gives 10.3.1.170.
    /// </summary>
    public const string AssemblyVersion = AppMajorVersion + "." + AppMinorVersion + "." + AppRevision + "." + BuildNo;

    public const string SerializationVersion = "6.0";//in line with XML version

    public static string GetTitle()
    {
      return String.Format("Cellbeam [Build {0}] , Version: {1}, Scope: {2}", BuildNo, VERSION, WorkingScope);
    }

    public static string GetFullProductName()
    {
      return String.Format("Cellbeam {0} Build {1}, Scope: {2}",
        VERSION, BuildNo, WorkingScope);
    }

    public static string GetProductName()
    {
      return String.Format("Cellbeam {0} Build {1}",
        VERSION, BuildNo);
    }

    public static string GetProductShortName()
    {
      return String.Format("Cellbeam {0} ",
        VERSION);
    }

    public static string GetProductMajorName()
    {
      return String.Format("Cellbeam {0}", MAJORVERSION);
    }

    // Scope stuff
    private static LorvaraCellBeamWorkingScope m_WorkingScope = LorvaraCellBeamWorkingScope.Public;

    /// <summary>
    /// Null means the key file has not been checked yet. After the first read, the cached value is
    /// returned without touching the disk again.
    /// </summary>
    private static bool? m_DalrezoScopeAvailable;

    public static bool DalrezoScopeAvailable
    {
      get
      {
        if (m_DalrezoScopeAvailable.HasValue)
          return m_DalrezoScopeAvailable.Value;

        m_DalrezoScopeAvailable = false;

        try
        {
          var binFolder = Path.GetDirectoryName(Assembly.GetAssembly(typeof(LorvaraCellBeamHelper)).Location);
          var scopeKeyFilePath = binFolder + @"\ScopeKey.bin";
          // A missing file leaves the flag false. The StreamReader below then throws, and the
          // catch keeps the flag false.
          if (!File.Exists(scopeKeyFilePath))
            m_DalrezoScopeAvailable = false;

          using (var sr = new StreamReader(scopeKeyFilePath))
          {
            var line = sr.ReadLine();

            // Only an exact match of the first line enables the scope. A null line from an empty
            // file fails the comparison.
            if (line == "<SCOPE_KEY_GUID>")
            {
              m_DalrezoScopeAvailable = true;
            }
          }
        }
        catch
        {
          m_DalrezoScopeAvailable = false;
        }

        return m_DalrezoScopeAvailable.Value;
      }
    }

    public static bool ForceDalrezoScope;

    /// <summary>
    /// ForceDalrezoScope wins over everything else. The stored scope is honoured only when the
    /// scope key is available; otherwise Public is returned.
    /// </summary>
    public static LorvaraCellBeamWorkingScope WorkingScope
    {
      get
      {
        try
        {
          if (ForceDalrezoScope)
            return LorvaraCellBeamWorkingScope.Dalrezo;

          if (DalrezoScopeAvailable)
            return m_WorkingScope;

          return LorvaraCellBeamWorkingScope.Public;
        }
        catch
        {
          // Reached only if the scope lookup throws, and it also overwrites the stored scope with
          // Public.
          m_WorkingScope = LorvaraCellBeamWorkingScope.Public;
        }
        return m_WorkingScope;
      }
      set
      {
        m_WorkingScope = value;
      }
    }
  }
}
