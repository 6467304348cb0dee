/*
 * Holds the header values read from a project file: software version, header text, serialization
 * version, build and working scope. Copy returns a new instance carrying the same five values.
 */
using Lorvara.Core;

namespace Lorvara.CellbeamSerialization
{
  public class LorvaraCellbeamFileInfo
  {
    public string FileSoftwareVersion;
    public string FileHeaderInfo;
    public string FileSerializationVersion;
    public string FileBuildNo;
    public LorvaraCellBeamWorkingScope FileWorkingScope;

    public LorvaraCellbeamFileInfo Copy()
    {
      return new LorvaraCellbeamFileInfo()
      {
        FileSoftwareVersion = FileSoftwareVersion,
        FileHeaderInfo = FileHeaderInfo,
        FileSerializationVersion = FileSerializationVersion,
        FileBuildNo = FileBuildNo,
        FileWorkingScope = FileWorkingScope
      };
    }
  }
}
