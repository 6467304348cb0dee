/*
 * Gives callers the section tables for seven steel families, loading all of them from embedded
 * resources on the first getter call. LoadData runs the seven private Read methods in turn; each
 * hands a resource stream to LorvaraSectionDataBase for parsing and then copies clones of its rows
 * into this class's own list. The public getters call LoadData before returning an array copy, and
 * GetSection and GetSections route a LorvaraCrossSectionType to a list with bit-mask tests for the
 * WB and WC families. The Advance and NonAdvance methods narrow the UB or UC list to entries
 * sharing bits with one automatic variant type.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Base;
using Lorvara.Core.Exceptions;
using Lorvara.ProductDataResources;
using Lorvara.Core.Enums;
using Lorvara.CellbeamResources;

namespace Lorvara.ProductDataResources
{
    /// <summary>
    /// Serves the steel section tables to callers. All seven families load from embedded CSV on
    /// first use, and this class keeps its own lists apart from LorvaraSectionDataBase.
    /// </summary>
    public sealed class LorvaraCellBeamCrossSectionResourceManager : LorvaraCollectionBase<LorvaraCellBeamUCrossSecResourceData>
    {
        /// <summary>
        /// These lists are only ever appended to; the m_Loaded flag is what keeps them from being
        /// filled twice.
        /// </summary>
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_ASTMSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_HDSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_HESecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_HLSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_IPESecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_UBSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_UCSecs = new List<LorvaraCellBeamUCrossSecResourceData>();

        /// <summary>
        /// Resource names without their namespace prefix, which GetStream adds.
        /// </summary>
        private const string ASTM_DATAFILENAME = "Data_ASTM";
        private const string HD_DATAFILENAME = "Data_HD";
        private const string HE_DATAFILENAME = "Data_HE";
        private const string HL_DATAFILENAME = "Data_HL";
        private const string IPE_DATAFILENAME = "Data_IPE";
        private const string UB_DATAFILENAME = "Data_UB";
        private const string UC_DATAFILENAME = "Data_UC";

        /// <summary>
        /// Set only after all seven reads succeed. If a read throws, it stays false and the next
        /// getter runs all seven reads again, appending to lists that already received rows.
        /// </summary>
        private static bool m_Loaded;

        /// <summary>
        /// Gets the section.
        /// </summary>
        /// <param name="type">The type.</param>
        /// <param name="tableIndex">Index of the table.</param>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData GetSection(LorvaraCrossSectionType type, int tableIndex) {
            // The test holds when every bit set in type is also set in WB, so WB itself, any type
            // built only from WB's bits, and a zero value all take the UB list. It runs before the
            // WC test, so a type passing both resolves to UB.
            if (type == (type & LorvaraCrossSectionType.WB))
                return GetSection(GetUBs(), tableIndex);
            else if (type == (type & LorvaraCrossSectionType.WC))
                return GetSection(GetUCs(), tableIndex);
            else if (type == LorvaraCrossSectionType.ASTM)
                return GetSection(GetASTMs(), tableIndex);
            else if (type == LorvaraCrossSectionType.HE)
                return GetSection(GetHEs(), tableIndex);
            else if (type == LorvaraCrossSectionType.HD)
                return GetSection(GetHDs(), tableIndex);
            else if (type == LorvaraCrossSectionType.HL)
                return GetSection(GetHLs(), tableIndex);
            else if (type == LorvaraCrossSectionType.IPE)
                return GetSection(GetIPEs(), tableIndex);

            // A type that matches no branch gives null, as does a table index missing from the
            // chosen list.
            return null;
        }

        /// <summary>
        /// Gets the section.
        /// </summary>
        /// <param name="type">The type.</param>
        /// <param name="size">The size.</param>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData GetSection(LorvaraCrossSectionType type, string size) {
            // Same routing as the index overload, but the lookup matches the section Name exactly.
            if (type == (type & LorvaraCrossSectionType.WB))
                return GetSection(GetUBs(), size);
            else if (type == (type & LorvaraCrossSectionType.WC))
                return GetSection(GetUCs(), size);
            else if (type == LorvaraCrossSectionType.ASTM)
                return GetSection(GetASTMs(), size);
            else if (type == LorvaraCrossSectionType.HE)
                return GetSection(GetHEs(), size);
            else if (type == LorvaraCrossSectionType.HD)
                return GetSection(GetHDs(), size);
            else if (type == LorvaraCrossSectionType.HL)
                return GetSection(GetHLs(), size);
            else if (type == LorvaraCrossSectionType.IPE)
                return GetSection(GetIPEs(), size);

            return null;
        }

        /// <summary>
        /// Gets the I PE sections.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetIPEs() {
            // Each getter triggers the one-time load, so the first call to any of them reads all
            // seven families, not only this one.
            LoadData();
            return m_IPESecs.ToArray();
        }

        /// <summary>
        /// Gets the HL sections.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetHLs() {
            LoadData();
            return m_HLSecs.ToArray();
        }

        /// <summary>
        /// Gets the HD sections
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetHDs() {
            LoadData();
            return m_HDSecs.ToArray();
        }

        /// <summary>
        /// Gets the HE sections.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetHEs() {
            LoadData();
            return m_HESecs.ToArray();
        }

        /// <summary>
        /// Gets the ASTM sections.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetASTMs() {
            LoadData();
            return m_ASTMSecs.ToArray();
        }

        /// <summary>
        /// Gets the UB sections.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetUBs() {
            LoadData();
            return m_UBSecs.ToArray();
        }

        /// <summary>
        /// Gets the UC sections.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetUCs() {
            LoadData();
            return m_UCSecs.ToArray();
        }

        /// <summary>
        /// Gets the cross-section collection with the section type being an Advance section.
        /// </summary>
        /// <returns></returns>
        public static LorvaraCellBeamUCrossSecResourceData[] GetAdvanceUKBStandardCrossSectionCollection() {
            // retList starts as a full copy and entries are removed from it while the loop walks
            // totalList, so the collection being enumerated is never modified.
            var totalList = GetUBs();
            var retList = new List<LorvaraCellBeamUCrossSecResourceData>();

            retList.AddRange(totalList);

            foreach (var uk in totalList) {
                // True when SectionType shares no bit with WBAutomatic, so only entries holding at
                // least one WBAutomatic bit survive.
                if (uk.SectionType == (uk.SectionType & (~LorvaraCrossSectionType.WBAutomatic))) {
                    retList.Remove(uk);
                }
            }

            return retList.ToArray();
        }

        public static LorvaraCellBeamUCrossSecResourceData[] GetNonAdvanceUBStandardCrossSectionCollection() {
            var totalList = GetUBs();
            var retList = new List<LorvaraCellBeamUCrossSecResourceData>();

            retList.AddRange(totalList);

            foreach (var uk in totalList) {
                // Same filter with WBNonAutomatic: an entry stays only if its SectionType has at
                // least one bit of WBNonAutomatic.
                if (uk.SectionType == (uk.SectionType & (~LorvaraCrossSectionType.WBNonAutomatic))) {
                    retList.Remove(uk);
                }
            }

            return retList.ToArray();
        }

        public static LorvaraCellBeamUCrossSecResourceData[] GetAdvanceUKCStandardCrossSectionCollection() {
            var totalList = GetUCs();
            var retList = new List<LorvaraCellBeamUCrossSecResourceData>();

            retList.AddRange(totalList);

            foreach (var uc in totalList) {
                // An entry stays only when its SectionType shares a bit with WCAutomatic.
                if (uc.SectionType == (uc.SectionType & (~LorvaraCrossSectionType.WCAutomatic))) {
                    retList.Remove(uc);
                }
            }

            return retList.ToArray();
        }

        public static LorvaraCellBeamUCrossSecResourceData[] GetNonAdvanceUCStandardCrossSectionCollection() {
            var totalList = GetUCs();
            var retList = new List<LorvaraCellBeamUCrossSecResourceData>();

            retList.AddRange(totalList);

            foreach (var uc in totalList) {
                // An entry stays only when its SectionType shares a bit with WCNonAutomatic.
                if (uc.SectionType == (uc.SectionType & (~LorvaraCrossSectionType.WCNonAutomatic))) {
                    retList.Remove(uc);
                }
            }

            return retList.ToArray();
        }

        /// <summary>
        /// Gets the cross sections.
        /// </summary>
        /// <returns>An array of LorvaraCellBeamUCrossSecResourceData</returns>

        public static LorvaraCellBeamUCrossSecResourceData[] GetSections(LorvaraCrossSectionType secType) {
            // Unlike GetSection, plain WB and WC are matched by equality, and the subset tests for
            // the variant types only run after those.
            if (secType == LorvaraCrossSectionType.ASTM) {
                return GetASTMs();
            }
            if (secType == LorvaraCrossSectionType.HD) {
                return GetHDs();
            }
            if (secType == LorvaraCrossSectionType.HE) {
                return GetHEs();
            }
            if (secType == LorvaraCrossSectionType.HL) {
                return GetHLs();
            }
            if (secType == LorvaraCrossSectionType.IPE) {
                return GetIPEs();
            }
            if (secType == LorvaraCrossSectionType.WB) {
                return GetUBs();
            }
            // Holds when every bit of secType lies within WBAutomatic; a zero value passes here
            // first and gets the automatic UB subset.
            if (secType == (secType & LorvaraCrossSectionType.WBAutomatic)) {
                return GetAdvanceUKBStandardCrossSectionCollection();
            }
            if (secType == (secType & LorvaraCrossSectionType.WBNonAutomatic)) {
                return GetNonAdvanceUBStandardCrossSectionCollection();
            }
            if (secType == LorvaraCrossSectionType.WC) {
                return GetUCs();
            }
            if (secType == (secType & LorvaraCrossSectionType.WCAutomatic)) {
                return GetAdvanceUKCStandardCrossSectionCollection();
            }
            if (secType == (secType & LorvaraCrossSectionType.WCNonAutomatic)) {
                return GetNonAdvanceUCStandardCrossSectionCollection();
            }

            // Any unmatched type returns null rather than an empty array.
            return null;
        }

        /// <summary>
        /// Loads the data.
        /// </summary>
        private static void LoadData() {
            if (m_Loaded) return;
            // Families load in a fixed order, UB first; a failure stops the sequence, so the
            // families after it stay empty until the next attempt.
            ReadUBSec();
            ReadUCSec();
            ReadASTMSec();
            ReadHESec();
            ReadHDSec();
            ReadHLSec();
            ReadIPESec();
            m_Loaded = true;
        }

        /// <summary>
        /// Reads the I PE sec.
        /// </summary>
        private static void ReadIPESec() {
            try {
                // ReadUniversalSectionData reports every failure as LorvaraNativeException, so
                // all read errors for this family surface as LorvaraCellBeamAppException.
                LorvaraSectionDataBase.ReadIPESec(GetStream(IPE_DATAFILENAME));
                // Stores the Clone() results rather than the instances held by
                // LorvaraSectionDataBase, whose lists are cleared on its next read.
                foreach (var column in LorvaraSectionDataBase.IPESecs)
                    m_IPESecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read IPE database", ex);
            }
        }
        /// <summary>
        /// Reads the HL sec.
        /// </summary>
        private static void ReadHLSec() {
            try {
                LorvaraSectionDataBase.ReadHLSec(GetStream(HL_DATAFILENAME));
                foreach (var column in LorvaraSectionDataBase.HLSecs)
                    m_HLSecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read HL database", ex);
            }
        }

        /// <summary>
        /// Reads the HD sec.
        /// </summary>
        private static void ReadHDSec() {
            try {
                LorvaraSectionDataBase.ReadHDSec(GetStream(HD_DATAFILENAME));
                foreach (var column in LorvaraSectionDataBase.HDSecs)
                    m_HDSecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read HD database", ex);
            }
        }

        /// <summary>
        /// Reads the HE sec.
        /// </summary>
        private static void ReadHESec() {
            try {
                LorvaraSectionDataBase.ReadHESec(GetStream(HE_DATAFILENAME));
                foreach (var column in LorvaraSectionDataBase.HESecs)
                    m_HESecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read HE database", ex);
            }
        }

        /// <summary>
        /// Reads the ASTM sec.
        /// </summary>
        private static void ReadASTMSec() {
            try {
                LorvaraSectionDataBase.ReadASTMSec(GetStream(ASTM_DATAFILENAME));
                foreach (var column in LorvaraSectionDataBase.ASTMSecs)
                    m_ASTMSecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read ASTM database", ex);
            }
        }

        /// <summary>
        /// Reads the UB sec.
        /// </summary>
        private static void ReadUBSec() {
            try {
                LorvaraSectionDataBase.ReadUBSec(GetStream(UB_DATAFILENAME));
                foreach (var column in LorvaraSectionDataBase.UBSecs)
                    m_UBSecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read UB database", ex);
            }
        }



        /// <summary>
        /// Reads the UC sec.
        /// </summary>
        private static void ReadUCSec() {
            try {
                LorvaraSectionDataBase.ReadUCSec(GetStream(UC_DATAFILENAME));
                foreach (var column in LorvaraSectionDataBase.UCSecs)
                    m_UCSecs.Add((LorvaraCellBeamUCrossSecResourceData)column.Clone());
            }
            catch (LorvaraNativeException ex) {
                throw new LorvaraCellBeamAppException("Failed to read UC database", ex);
            }
        }

        /// <summary>
        /// Gets the stream.
        /// </summary>
        /// <param name="name">The name.</param>
        /// <returns></returns>
        private static Stream GetStream(string name) {
            // Section files sit one level deeper than the hollow-core file, e.g. "Data_UB" becomes
            // "Lorvara.ProductDataResources.Data.Sections.Data_UB".
            string fullName = "Lorvara.ProductDataResources.Data.Sections." +
                              name;
            // A misspelled name yields a null stream here rather than an exception; the failure
            // appears only once LorvaraSectionDataBase tries to read it.
            return Assembly.GetAssembly(typeof(DummyClass)).GetManifestResourceStream(fullName);
        }

        /// <summary>
        /// Gets the specified CrossSection on the list.
        /// </summary>
        /// <param name="list">The list.</param>
        /// <param name="tableIndex">Index of the table.</param>
        /// <returns></returns>
        private static LorvaraCellBeamUCrossSecResourceData GetSection(LorvaraCellBeamUCrossSecResourceData[] list, int tableIndex) {
            // Linear scan returning the first section with a matching TableIndex, or null; the
            // result is the cached instance itself, not a copy.
            foreach (var section in list) {
                if (section.TableIndex == tableIndex)
                    return section;
            }
            return null;
        }

        /// <summary>
        /// Gets the specified CrossSection on the list.
        /// </summary>
        /// <param name="list">The list.</param>
        /// <param name="size">The size.</param>
        /// <returns>
        /// The CrossSection with the specified size.
        /// </returns>
        private static LorvaraCellBeamUCrossSecResourceData GetSection(LorvaraCellBeamUCrossSecResourceData[] list, string size) {
            // Exact, case-sensitive match on Name, so the size string must be spelled as in the
            // data file.
            foreach (var section in list) {
                if (section.Name == size)
                    return section;
            }
            return null;
        }
    }
}
