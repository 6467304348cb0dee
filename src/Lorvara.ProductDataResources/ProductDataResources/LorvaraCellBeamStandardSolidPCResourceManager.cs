/*
 * Serves the catalogue of standard solid PC units, each with a public id, a depth and a weight,
 * read from an embedded CSV resource. BuildPcUnits fills a static list the first time any public
 * method runs, and an empty list triggers a new load on the next call. Lookups return an array
 * copy, a depth list, or the first entry whose depth matches exactly.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Exceptions;

namespace Lorvara.ProductDataResources
{
    public sealed class LorvaraCellBeamStandardSolidPCResourceManager
    {
        /// <summary>
        /// Shared cache of the loaded units; FindByDepth and GetSolidPCUnits hand out these same
        /// objects, so changes to them are seen by every caller.
        /// </summary>
        private static readonly List<LorvaraCellBeamPCUnitResourceData> m_SolidPCUnits = new List<LorvaraCellBeamPCUnitResourceData>();

        public static LorvaraCellBeamPCUnitResourceData[] GetSolidPCUnits()
        {
            if (m_SolidPCUnits.Count == 0) BuildPcUnits();
            return m_SolidPCUnits.ToArray();
        }

        /// <summary>
        /// Loads the catalogue first, as GetSolidPCUnits does. The depth is matched with exact
        /// equality.
        /// </summary>
        public static LorvaraCellBeamPCUnitResourceData FindByDepth(double depth)
        {
            if (m_SolidPCUnits.Count == 0) BuildPcUnits();
            for (int i = 0; i < m_SolidPCUnits.Count; i++)
            {
                if (m_SolidPCUnits[i].UnitDepth == depth)
                {
                    return m_SolidPCUnits[i];
                }
            }

            return null;
        }

        /// <summary>
        /// Loads the catalogue first too, so the depths are there before GetSolidPCUnits has run.
        /// </summary>
        public static double[] GetStandardSolidPCDepthList()
        {
            if (m_SolidPCUnits.Count == 0) BuildPcUnits();
            // Depths follow file order, one per row, so a depth repeated in the file is repeated
            // here.
            var resultArr = new double[m_SolidPCUnits.Count];
            for (int i = 0; i < m_SolidPCUnits.Count; i++)
            {
                resultArr[i] = m_SolidPCUnits[i].UnitDepth;
            }

            return resultArr;
        }

        /// <summary>
        /// Skips the first line as a header, then reads id, depth and weight from the first three
        /// columns of each row and ignores any further columns. A missing resource makes the
        /// StreamReader constructor throw inside the try, so it is reported like a bad row. The
        /// list is cleared on any failure so no partial catalogue stays cached.
        /// </summary>
        private static void BuildPcUnits()
        {
            Stream stream = GetStream("Data_SolidPC");
            try
            {
                using (System.IO.StreamReader sr = new System.IO.StreamReader(stream))
                {
                    string line = sr.ReadLine();
                    while (sr.Peek() >= 0)
                    {
                        line = sr.ReadLine();
                        string[] datas = line.Split(',');
                        string val0 = datas[0];
                        string val1 = datas[1];
                        string val2 = datas[2];
                        var pc = new LorvaraCellBeamPCUnitResourceData();
                        pc.PublicId = int.Parse(val0);
                        // Parsed with the invariant culture, like the deck data, so a culture that
                        // uses a decimal comma reads these values the same way.
                        pc.UnitDepth = double.Parse(val1, System.Globalization.CultureInfo.InvariantCulture);
                        pc.UnitWeight = double.Parse(val2, System.Globalization.CultureInfo.InvariantCulture);
                        pc.Standard = true;
                        m_SolidPCUnits.Add(pc);
                    }
                }
            }
            catch
            {
                m_SolidPCUnits.Clear();
                throw new LorvaraNativeException("Failed to read the solid PC data file", true);
            }
        }

        /// <summary>
        /// Uses the same resource lookup as the deck manager: null for an unknown name and a new
        /// stream on each call.
        /// </summary>
        private static System.IO.Stream GetStream(string name)
        {
            string ns = "Lorvara.ProductDataResources.Data.";
            return Assembly.GetAssembly(typeof(DummyClass)).GetManifestResourceStream(ns + name);
        }
    }
}
