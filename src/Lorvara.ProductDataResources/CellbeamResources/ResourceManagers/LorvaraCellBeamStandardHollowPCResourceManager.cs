/*
 * Loads hollow-core precast unit data from an embedded comma-separated resource into one static
 * list on first request and answers lookups over it. GetHollowCorePCUnits is the single way into
 * the cache: it calls BuildPcUnits while the list is empty, and the name and manufacturer queries
 * all go through it. BuildPcUnits fetches the resource with GetStream, parses each row into a unit
 * marked as standard, and on any failure empties the list and throws LorvaraNativeException.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Reflection;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Base;
using Lorvara.Core.Exceptions;
using Lorvara.ProductDataResources;

namespace Lorvara.CellbeamResources.ResourceManagers
{
    public sealed class LorvaraCellBeamStandardHollowPCResourceManager
    {
        /// <summary>
        /// Shared by all callers; an empty list means not yet loaded, so a file with no data rows
        /// is read again on every request.
        /// </summary>
        private static readonly List<LorvaraCellBeamPCUnitResourceData> m_HollowCorePCUnits = new List<LorvaraCellBeamPCUnitResourceData>();

        /// <summary>
        /// Returns a new array each time, but the unit objects are the cached ones, so changing a
        /// returned unit changes what every later caller sees.
        /// </summary>
        public static LorvaraCellBeamPCUnitResourceData[] GetHollowCorePCUnits() {
            if (m_HollowCorePCUnits.Count == 0) {
                BuildPcUnits();
            }
            return m_HollowCorePCUnits.ToArray();
        }

        /// <summary>
        /// Keeps first-seen order and drops repeats by case-sensitive string equality; units from
        /// A, B, A give A, B.
        /// </summary>
        public static string[] GetManufacturerList() {
            var manufacturerList = new List<string>();

            foreach (var unit in GetHollowCorePCUnits()) {
                var manufacturer = unit.Manufacturer;
                if (!manufacturerList.Contains(manufacturer))
                    manufacturerList.Add(manufacturer);
            }

            return manufacturerList.ToArray();
        }

        /// <summary>
        /// Gets a hollow pc unit by name.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <returns></returns>
        public static LorvaraCellBeamPCUnitResourceData GetStandardHollowPCUnitByName(string name) {
            LorvaraCellBeamPCUnitResourceData[] list = GetHollowCorePCUnits();
            // Linear scan; the first unit whose UnitName matches exactly wins, and null comes back
            // when none does.
            for (int i = 0; i < list.Length; i++) {
                if (list[i].UnitName == name)
                    return list[i];
            }
            return null;
        }

        /// <summary>
        /// Gets the hollow pc unit name list.
        /// </summary>
        /// <returns></returns>
        public static string[] GetStandardHollowPCUnitNameList(string manufacturer) {
            LorvaraCellBeamPCUnitResourceData[] list = GetHollowCorePCUnits();

            List<string> nameList = new List<string>();

            // Names stay in file order without repeats and come only from units whose Manufacturer
            // equals the argument exactly; an unknown manufacturer gives an empty array.
            for (int i = 0; i < list.Length; i++) {
                var unitManufacturer = list[i].Manufacturer;
                string name = list[i].UnitName;
                if (!nameList.Contains(name) && unitManufacturer == manufacturer)
                    nameList.Add(name);
            }

            return nameList.ToArray();
        }

        private static void BuildPcUnits() {
            // Fetched outside the try; a missing resource comes back as null and then fails in the
            // StreamReader constructor inside the try, which triggers the cleanup below.
            Stream myStream = GetStream("Data_HollowCorePC");

            try {
                using (var stream = new StreamReader(myStream)) {
                    // Skips the header row.
                    stream.ReadLine();
                    while (stream.Peek() >= 0) {
                        string allDataString = stream.ReadLine();
                        // Lines starting with // are skipped. Substring(0, 2) needs at least two
                        // characters, so an empty or one-character line throws and fails the whole
                        // load.
                        if ((allDataString.Substring(0, 2) == "//")) // a comment line!
                        { }
                        else {
                            // Needs at least eleven fields in the fixed order read below; extra
                            // fields are ignored and fewer throw an index error.
                            String[] rowArray = allDataString.Split(',');

                            String PublicId = rowArray[0];
                            String Manufacturer = rowArray[1];
                            String UnitName = rowArray[2];
                            String UnitDepth = rowArray[3];
                            String UnitWeight = rowArray[4];
                            String UnitBreadth = rowArray[5];
                            String CellBreadth = rowArray[6];
                            String CellDepth = rowArray[7];
                            String CellPitch = rowArray[8];
                            String CellEdgeDistance = rowArray[9];
                            String EndShearResistance = rowArray[10];

                            var unit = new LorvaraCellBeamPCUnitResourceData();

                            // PublicId parses with the current culture; the measurements use the
                            // invariant culture so '.' is always the decimal separator.
                            unit.PublicId = Int32.Parse(PublicId);
                            unit.Manufacturer = Manufacturer;
                            unit.UnitName = UnitName;
                            unit.UnitDepth = Double.Parse(UnitDepth, CultureInfo.InvariantCulture);
                            unit.UnitWeight = Double.Parse(UnitWeight, CultureInfo.InvariantCulture);
                            unit.UnitBreadth = Double.Parse(UnitBreadth, CultureInfo.InvariantCulture);
                            unit.CellBreadth = Double.Parse(CellBreadth, CultureInfo.InvariantCulture);
                            unit.CellDepth = Double.Parse(CellDepth, CultureInfo.InvariantCulture);
                            unit.CellPitch = Double.Parse(CellPitch, CultureInfo.InvariantCulture);
                            unit.CellEdgeDistance = Double.Parse(CellEdgeDistance, CultureInfo.InvariantCulture);
                            unit.EndShearRes = Double.Parse(EndShearResistance, CultureInfo.InvariantCulture);
                            // Every unit from this file gets Standard set and the same
                            // ConcreteInfillWidth of 500; neither value comes from the file.
                            unit.Standard = true;
                            unit.ConcreteInfillWidth = 500;

                            m_HollowCorePCUnits.Add(unit);



                        }
                    }
                }
            }
            catch {
                // Rows added before the failure are removed so the cache is never partly filled,
                // and the next GetHollowCorePCUnits call tries the whole load again.
                m_HollowCorePCUnits.Clear();
                throw new LorvaraNativeException("Failed to read the hollow pc data file");
            }
        }

        /// <summary>
        /// Names resolve under the Data folder, e.g. "Data_HollowCorePC" becomes
        /// "Lorvara.ProductDataResources.Data.Data_HollowCorePC".
        /// </summary>
        private static Stream GetStream(string name) {
            string fullName = "Lorvara.ProductDataResources.Data." +
                              name;
            return Assembly.GetAssembly(typeof(DummyClass)).GetManifestResourceStream(fullName);
        }

    }
}
