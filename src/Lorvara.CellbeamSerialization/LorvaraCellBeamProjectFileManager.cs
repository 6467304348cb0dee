using Lorvara.CellbeamModel.Log;
using Lorvara.CellbeamModel.ModelData;
using Lorvara.CellbeamModel.ModelData.Bay;
using Lorvara.CellbeamXMLSerialization;
using Lorvara.Core;
using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Utility;
using Lorvara.Serialization;
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace Lorvara.CellbeamSerialization
{
  /// <summary>
  /// Provides methods to save and open 2D and 3D CellBeam project files.
  /// </summary>
  public class LorvaraCellBeamProjectFileManager
  {
    /// <summary>
    /// Chooses the loader from the root element name, with no schema validation.
    /// </summary>
    public LorvaraCellBeamProject ReadProjectFromXML(string filename)
    {
      LorvaraCellBeamProject project = null;
      //Could do this by testing against the files xsd, but this should be quicker
      bool parse = false;
      LorvaraCellbeamFileInfo fileInfo = new LorvaraCellbeamFileInfo() { FileSerializationVersion = LorvaraCellbeamSerializationManager.SerializationVersion1 };
      XmlTextReader test = new XmlTextReader(filename);
      // A null resolver keeps external resources such as DTDs from being fetched while the root is
      // probed.
      test.XmlResolver = null;
      try
      {
        while (test.Read())
        {
          if (test.NodeType == XmlNodeType.Element)
          {
            if (test.Name == "Project")
            {
              parse = true;
              fileInfo.FileSoftwareVersion = test.GetAttribute("CellbeamVer") ?? "";
              fileInfo.FileBuildNo = test.GetAttribute("Build");
            }
            // Stops at the first element, because only the root name matters.
            break;
          }
        }
        test.Close();
      }
      catch
      {
        test.Close();
      }


      if (parse)
      {
        project = new LorvaraCellBeamProject();
        LorvaraCellbeamXmlProjectHandler.Load(project, filename);
        // The legacy XML is updated as serialization version "1.0" with the software version and
        // build of its root, and the upgrade messages are discarded.
        LorvaraProjectFileUpdateHelper.Update(project, fileInfo);
      }
      else
      {
        project = OpenProject(filename, LorvaraSerializationManager.LorvaraSerializationType.Xml);
      }
      return project;
    }

    public void SaveProject(LorvaraCellBeamProject project, LorvaraSerializationManager.LorvaraSerializationType type, string filename)
    {
      //save to temp, then chance
      string tempFile = filename + "." + Guid.NewGuid().ToString().Substring(0, 5) + ".temp";
      LorvaraCellbeamSerializationManager.SaveProject(project, type, tempFile);
      //Check for log
      bool saveLog = false;
      foreach (var model in project.Models)
      {
        if (model.GeneratedBy3Party)
        {
          saveLog = true;
          break;
        }
      }
      // The log is written only when at least one model is third-party generated, and it is
      // written before the project file is swapped in.
      if (saveLog) { SaveLog(filename, project.Models); }
      //Save as
      if (File.Exists(filename))
      {
        try
        {
          // Swaps the temp file in place with no backup; if access is refused, the original is
          // deleted and the temp file moved in its place.
          File.Replace(tempFile, filename, null);
          //Can fail if user who doesnt have rights opens the file!for this instance just delete the original and save 'normally'
        }
        catch (UnauthorizedAccessException)
        {
          File.Delete(filename);
          File.Move(tempFile, filename);
        }

      }
      else
      {
        File.Move(tempFile, filename);
      }
      // The project is marked clean only once the file is in place.
      project.OverrideModified(false); //sets isDirty to false
    }

    public LorvaraCellBeamProject OpenProject(string filename, LorvaraSerializationManager.LorvaraSerializationType type)
    {
      LorvaraCellbeamFileInfo fileInfo;
      string upgradeLog;
      return OpenProject(filename, type, out fileInfo, out upgradeLog);
    }

    public LorvaraCellBeamProject OpenProject(string filename, LorvaraSerializationManager.LorvaraSerializationType type, out LorvaraCellbeamFileInfo fileInfo, out string upgradeLog)
    {
      LorvaraCellBeamProject project = LorvaraCellbeamSerializationManager.LoadProject(filename, type, out fileInfo);

      //{Project had model update} = {File working scope doesn't match application working scope}  OR {File version doesn't match application version}
      bool projectHadModelUpdate = (fileInfo.FileWorkingScope != LorvaraCellBeamVersion.WorkingScope ||
                                   fileInfo.FileBuildNo != LorvaraCellBeamVersion.BuildNo);
      foreach (var item in project.Models)
      {
        bool isDefaultData = (item.DataSource == LorvaraStringEnum.GetStringValue(LorvaraCellBeamDataSource.Default));
        //Generated by 3rd party is recalculated, so dont flag as modified
        //the 'default' data updates are from project file differences with the app - going to be same for all project files
        //making them default means they behaviour the same when disconnected from their 3rd party
        if (item.GeneratedBy3Party || !isDefaultData)
        {
          projectHadModelUpdate = true;
          break;
        }
      }
      if (projectHadModelUpdate)
      {
        project.OverrideModified(true);
      }
      else
      {
        //make sure its false in case its set true from a previous job
        project.OverrideModified(false);
      }
      //Make sure old version check done before we upgrade the log object
      if (fileInfo.FileSerializationVersion == LorvaraCellbeamSerializationManager.SerializationVersion1)
      {
        try
        {
          bool hasLog = false;
          foreach (var item in project.Models)
          {
            if (item.GeneratedBy3Party)
            {
              hasLog = true;
              break;
            }
          }
          if (hasLog)
            SetOldV8Log(filename, project.Models);
        }
        catch (Exception err)
        {
          // A failure to read the log is shown to the user and does not stop the project from
          // opening.
          new LorvaraCellBeamMessageBox().Show(-1, err.Message, "");
        }
      }
      //This is so that if a user has opened file through SerialiseVersion 5 that gets 3rd party data they set it to true
      LorvaraCellbeamSerializationManager.SaveUsingSerV5 = false;
      foreach (var item in project.Models)
      {
        //If a brace type model made by 3rd party, we need to check if we should open and save the file using serializationver5
        if (item.GeneratedBy3Party && (item.DataSource == LorvaraCellBeamDataSource.NDS.ToString() || item.DataSource == LorvaraCellBeamDataSource.EN1993.ToString()))
        {
          if (fileInfo.FileSerializationVersion == LorvaraCellbeamSerializationManager.SerializationVersion5)
          {
            LorvaraCellbeamSerializationManager.SaveUsingSerV5 = true;
            LorvaraCellbeamSerializationManager.OpenedSerializationVersion = fileInfo.FileSerializationVersion;
          }
        }
      }

      upgradeLog = LorvaraProjectFileUpdateHelper.Update(project, fileInfo);
      return project;
    }

    public void GetProjectHeaderInfo(string filename, LorvaraSerializationManager.LorvaraSerializationType type, out string headerInfo, out string version, out string buildNo)
    {
      LorvaraCellbeamFileInfo fileInfo = LorvaraCellbeamSerializationManager.GetFileInfo(filename, type);
      headerInfo = fileInfo.FileHeaderInfo;
      version = fileInfo.FileSoftwareVersion;
      buildNo = fileInfo.FileBuildNo;
    }

    /// <summary>
    /// Save log info into a file
    /// </summary>
    /// <param name="projectName">The path to the log file.</param>
    /// <param name="models">A list of models containing log infos.</param>
    public void SaveLog(string projectName, LorvaraObjCollectionBase<LorvaraSingleBeamModel> models)
    {
      XmlSerializer serializer = new XmlSerializer(typeof(LorvaraCellBeamProjectLog));
      // The log sits beside the project file, with the same base name and a .log extension.
      TextWriter writer = new StreamWriter(Path.ChangeExtension(projectName, ".log"));
      LorvaraCellBeamProjectLog log = new LorvaraCellBeamProjectLog();
      foreach (var model in models)
      {
        log.ModelsLog.Add(model.Log);
      }

      serializer.Serialize(writer, log);

      writer.Close();
    }

    /// <summary>
    /// Used after opening an V8 project after serialiser 1, which means the log track wasn't combined. Older 3rd party models have no log id to match up
    /// </summary>
    /// <param name="projectName"></param>
    /// <param name="models"></param>
    public void SetOldV8Log(string projectName, LorvaraObjCollectionBase<LorvaraSingleBeamModel> models)
    {
      try
      {
        XmlSerializer serializer = new XmlSerializer(typeof(LorvaraCellBeamProjectLog));
        StreamReader reader = new StreamReader(Path.ChangeExtension(projectName, ".log"));
        LorvaraCellBeamProjectLog log = (LorvaraCellBeamProjectLog)serializer.Deserialize(reader);
        reader.Close();

        foreach (var model in models)
        {
          // Each model's log is replaced by the entry found under its GUID.
          model.Log = log.GetModelLog(model.SerializableGUID);
        }
      }
      catch (Exception err)
      {
        throw new LorvaraCellBeamAppException("Failed to load the log file.", err);
      }
    }

    /// <summary>
    /// Returns true only when a full XML load succeeds; any exception means false.
    /// </summary>
    public static bool IsXml( string filename )
    {
            XmlTextReader xmlReader = new XmlTextReader(filename);
            try
            {
                LorvaraCellbeamFileInfo fileInfo;
                LorvaraCellbeamSerializationManager.LoadProject( filename, LorvaraSerializationManager.LorvaraSerializationType.Xml, out fileInfo );
                return true;
            }
            catch (Exception)
            {
                return false;
            }
            finally
            {
                xmlReader.Close();
            }
        }
    }
}
