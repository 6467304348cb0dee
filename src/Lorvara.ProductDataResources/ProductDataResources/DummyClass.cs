/*
 * Anchors resource lookups, since the managers reach embedded data through this type's assembly,
 * and CopyStream writes one named embedded resource out to a newly created file.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Resources;
using Lorvara.BeamDataTemplates;

namespace Lorvara.ProductDataResources
{
    public class DummyClass
    {
        public static void CopyStream(string resPath, string driveFilePath) {
            Stream myStream = Assembly.GetAssembly(typeof (DummyClass)).GetManifestResourceStream(resPath);
            var outStream = File.Create(driveFilePath);
            myStream.CopyTo(outStream);
            outStream.Close();
        }
    }
}
