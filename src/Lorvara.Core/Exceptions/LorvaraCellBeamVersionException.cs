/*
 * Reports a project that cannot be opened by this version. Callers can use a fixed default
 * message, their own text, or the formatted message built from five version and build strings.
 */
namespace Lorvara.Core.Exceptions
{
  public class LorvaraCellBeamVersionException : LorvaraCellBeamAppException
  {
    /// <summary>
    /// Creates the VersionException with the default message
    /// </summary>
    public LorvaraCellBeamVersionException() :
      base("Project was created with other version or build")
    {
    }

    /// <summary>
    /// The placeholders {0} to {4} take the arguments of the five-string constructor in order:
    /// opened version, opened build, VERSION, LastOpenableFileBuild, BuildNo.
    /// </summary>
    private static string MSG = "The format of this file is not compatible with the current installed version of Cellbeam." +
      "\nThe project was created with another version or build (version:{0} and build:{1}). Only projects created with version {2} and builds {3} to {4} can be opened." +
      "Try to import the project as XML.";

    /// <summary>
    /// </summary>
    /// <param name="msg">The message</param>
    public LorvaraCellBeamVersionException(string msg) :
      base(msg)
    {
    }

    public LorvaraCellBeamVersionException(string openedVersion, 
        string openedBuild, 
        string VERSION, 
        string LastOpenableFileBuild, 
        string BuildNo) 
      : base(string.Format(MSG, openedVersion, openedBuild,VERSION,LastOpenableFileBuild,BuildNo))
    {
    }
  }
}
