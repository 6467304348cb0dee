/*
 * Supplies settings shared across the process and helpers for folders. WebMode is true when an
 * HTTP request context exists. It chooses between folders under ServerPath on a server and
 * per-user or per-machine Windows folders, and the temp helpers build on GetUserLocalFolder in web
 * mode. Folder names are made from the manufacturer and the major product name held in
 * LorvaraCellBeamVersion, and missing folders are created when first needed.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Text;
using System.Web;

namespace Lorvara.Core
{
  public class LorvaraCellBeamHelper
  {
    public static bool IgnoreReportBuildAndDate = false;
    public static bool IgnoreShearDegreeFailureAbortionMsg = false;
    public static bool ResetImage = false;
    /// <summary>
    /// Owner window for the error box shown when the program data folder cannot be created; while
    /// it is null, the box is shown with no owner.
    /// </summary>
    public static IWin32Window MainForm = null;
    public const int DEPTHROUNDDIGIT = 1;
    public const char TREEINDEXSEP = '|';
    public const System.String ROOTTREEINDEX = "0";
    public const int LOADLOCATIONTOLERANCE = 1;
    /// <summary>
    /// Must be set before GetUserLocalFolder runs in web mode, because it is the root under which
    /// App_Data is placed.
    /// </summary>
    public static string ServerPath;

    // DLL for compacting a path
    [DllImport("shlwapi.dll", EntryPoint = "PathCompactPathEx", CharSet = CharSet.Auto)]
    private static extern bool PathCompactPathEx([Out] StringBuilder pszOut, string szPath,
        int cchMax, int dwFlags);

    /// <summary>
    /// Always true, so callers never switch FENVAVIA support off through this property.
    /// </summary>
    public static bool SupportFENVAVIA
    {
      get { return true; }
    }//get property

    public static string GetAppSettingsPath()
    {
      return new DirectoryInfo(new FileInfo(Application.ExecutablePath).DirectoryName).FullName;
    }

    /// <summary>
    /// returns C:\Documents and settings\all users\application data\xxx
    /// </summary>
    public static String GetApplicationDataFolder()
    {
      string ManuPath = LorvaraCellBeamVersion.Manufacturer + "\\" + LorvaraCellBeamVersion.GetProductMajorName();
      String path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), ManuPath);
      if (!Directory.Exists(path))
      {
        try
        {
          Directory.CreateDirectory(path);
        }
        catch
        {
          // A failed create shows an error and asks the application to exit, and the path is still
          // returned to the caller.
          MessageBox.Show(MainForm, "Failed to find the program data folder in '" + path + "'.\nPlease ensure the folder exist in the right location.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
          Application.Exit();
        }
      }
      return path;
    }

    public static String GetUserLocalFolder()
    {
      if (WebMode)
      {
        //Web
        return Path.Combine(LorvaraCellBeamHelper.ServerPath, "App_Data");
      }

      //WIN Forms
      String path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), LorvaraCellBeamVersion.Manufacturer);
      // Each level is created in turn, so the first run on a new machine leaves the manufacturer
      // folder and then the product folder in place.
      if (!Directory.Exists(path))
      {
        Directory.CreateDirectory(path);
      }
      path = Path.Combine(path, LorvaraCellBeamVersion.GetProductMajorName());
      if (!Directory.Exists(path))
      {
        Directory.CreateDirectory(path);
      }
      return path;
    }

    public static string PathCompactPathEx(string path, int cchMax)
    {
      StringBuilder sb = new StringBuilder(cchMax);
      // The buffer capacity equals cchMax, so the compacted path fits within the requested length.
      PathCompactPathEx(sb, path, cchMax, 0);
      return sb.ToString();
    }

    public static String GetTempFolder()
    {
      if (WebMode)
      {
        return Path.Combine(GetUserLocalFolder(), @"tmp");
      }
      else
      {
        throw new NotSupportedException();
      }
    }

    public static String GetTempFileName()
    {
      if (WebMode)
      {
        // Only builds a unique name under tmp. Unlike Path.GetTempFileName, it creates no file,
        // and the tmp folder itself is not created here.
        return Path.Combine(GetUserLocalFolder(), String.Format(@"tmp\{0}", Guid.NewGuid()));
      }
      else
      {
        return Path.GetTempFileName();
      }
    }

    public static bool WebMode
    {
      get
      {
        return HttpContext.Current != null;
      }
    }
  }
  public static class tmpDebugStatic
  {
    public static bool USeOldCellbeamBuildCheckList = true;
  }
}
