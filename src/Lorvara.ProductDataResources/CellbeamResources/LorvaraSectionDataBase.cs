/*
 * Parses comma-separated steel section tables from caller-supplied streams into seven static
 * lists, one per section family, and exposes each list as a fresh array copy. Each public Read
 * method fixes the family type and target list, then hands off to ReadUniversalSectionData, which
 * clears that list and rebuilds it row by row. The lists are process-wide state, so a later read
 * of a family replaces what an earlier read loaded, and the properties return whatever the most
 * recent read left behind. Every read failure comes out as LorvaraNativeException.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using Lorvara.BeamDataTemplates;
using Lorvara.Core.Exceptions;
using Lorvara.Core.Enums;


namespace Lorvara.CellbeamResources
{
    public class LorvaraSectionDataBase
    {

        /// <summary>
        /// Backing store, one list per family; the readonly references never change, only their
        /// contents, which ReadUniversalSectionData clears and refills.
        /// </summary>
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_ASTMSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_HDSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_HESecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_HLSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_IPESecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_UBSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        private static readonly List<LorvaraCellBeamUCrossSecResourceData> m_UCSecs = new List<LorvaraCellBeamUCrossSecResourceData>();
        /// <summary>
        /// Each property builds a new array on every call, so callers cannot change the list's size
        /// or order, but the elements are the same objects held in the list.
        /// </summary>
        public static LorvaraCellBeamUCrossSecResourceData[] IPESecs {
            get { return m_IPESecs.ToArray(); }
        }
        public static LorvaraCellBeamUCrossSecResourceData[] HESecs {
            get { return m_HESecs.ToArray(); }
        }
        public static LorvaraCellBeamUCrossSecResourceData[] HLSecs {
            get { return m_HLSecs.ToArray(); }
        }
        public static LorvaraCellBeamUCrossSecResourceData[] HDSecs {
            get { return m_HDSecs.ToArray(); }
        }
        public static LorvaraCellBeamUCrossSecResourceData[] ASTMSecs {
            get { return m_ASTMSecs.ToArray(); }
        }
        public static LorvaraCellBeamUCrossSecResourceData[] UBSecs {
            get { return m_UBSecs.ToArray(); }
        }
        public static LorvaraCellBeamUCrossSecResourceData[] UCSecs {
            get { return m_UCSecs.ToArray(); }
        }

        // static methods

        public static void ReadIPESec(Stream stream) {
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.IPE, m_IPESecs);
        }

        public static void ReadHLSec(Stream stream) {
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.HL, m_HLSecs);
        }

        public static void ReadHESec(Stream stream) {
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.HE, m_HESecs);
        }

        public static void ReadHDSec(Stream stream) {
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.HD, m_HDSecs);
        }

        public static void ReadASTMSec(Stream stream) {
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.ASTM, m_ASTMSecs);
        }

        public static void ReadUBSec(Stream stream) {
            // UB data is tagged with the WB type, which is also what turns on the AutID and
            // variant columns in the parser.
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.WB, m_UBSecs);
        }

        public static void ReadUCSec(Stream stream) {
            ReadUniversalSectionData(stream, LorvaraCrossSectionType.WC, m_UCSecs);
        }

        /// <summary>
        /// Expects a header line, then rows of at least seven comma-separated fields: table index,
        /// name, then depth, width, web thickness, flange thickness and radius. WB and WC rows also
        /// need an AutID in field 7, and rows of exactly ten fields add an AdvanceOnly flag and a
        /// variant code. The split is a plain comma split, so no field may contain a comma.
        /// </summary>
        private static void ReadUniversalSectionData(Stream stream, LorvaraCrossSectionType type, List<LorvaraCellBeamUCrossSecResourceData> secs) {
            try {
                // Disposing the reader also disposes the caller's stream, so a stream can be
                // passed in only once.
                using (var myStream = new StreamReader(stream)) {
                    // Clearing happens only after the reader exists; if the StreamReader
                    // constructor throws, for example on a null stream, the list keeps its
                    // previous rows.
                    secs.Clear();
                    try {
                        // Discards the header row; on an empty stream this returns null, the loop
                        // adds nothing and the list is left empty.
                        myStream.ReadLine();
                        // Peek returns -1 at end of stream; a blank line inside the file still
                        // enters the loop, and its empty first field fails to parse.
                        while (myStream.Peek() >= 0) {
                            string allDataString = myStream.ReadLine();
                            String[] rowArray = allDataString.Split(',');

                            var columnList = new LorvaraCellBeamUCrossSecResourceData();
                            // Convert.ToInt16 uses the current culture here, and a value outside
                            // -32768..32767 throws, which the catch below turns into
                            // LorvaraNativeException.
                            columnList.TableIndex = Convert.ToInt16(rowArray[0]);

                            columnList.Name = rowArray[1];
                            // The invariant culture keeps '.' as the decimal separator on any
                            // machine locale, so "203.2" always reads as 203.2.
                            columnList.DepthOfSection = Convert.ToDouble(rowArray[2], CultureInfo.InvariantCulture);
                            columnList.WidthOfSection = Convert.ToDouble(rowArray[3], CultureInfo.InvariantCulture);
                            columnList.ThicknessOfWeb = Convert.ToDouble(rowArray[4], CultureInfo.InvariantCulture);
                            columnList.ThicknessOfFlange = Convert.ToDouble(rowArray[5], CultureInfo.InvariantCulture);
                            columnList.Radius = Convert.ToDouble(rowArray[6], CultureInfo.InvariantCulture);

                            columnList.SectionType = type;

                            // Only WB and WC rows read field 7; other families ignore every column
                            // after the radius.
                            if (type == LorvaraCrossSectionType.WB || type == LorvaraCrossSectionType.WC) {
                                columnList.AutID = Convert.ToInt16(rowArray[7]);
                            }

                            // The variant code in field 9 picks the final type: 2 keeps WB, 0
                            // gives WBAutomatic, 1 gives WBNonAutomatic. For example, a row ending
                            // ",True,0" gets AdvanceOnly true and type WBAutomatic. Rows with any
                            // other field count keep plain WB and leave AdvanceOnly at its
                            // default.
                            if (rowArray.Length == 10 && type == LorvaraCrossSectionType.WB) {
                                columnList.AdvanceOnly = Convert.ToBoolean(rowArray[8]);
                                int advanceResponse = Convert.ToInt16(rowArray[9]);
                                if (advanceResponse == 2) {
                                    columnList.SectionType = LorvaraCrossSectionType.WB;
                                }
                                else if (advanceResponse == 0) {
                                    columnList.SectionType = LorvaraCrossSectionType.WBAutomatic;
                                }
                                else if (advanceResponse == 1) {
                                    columnList.SectionType = LorvaraCrossSectionType.WBNonAutomatic;
                                }
                                else {
                                    // Any other code throws; the catch-all below replaces it with
                                    // LorvaraNativeException, so this exception type never reaches
                                    // callers.
                                    throw new AbandonedMutexException();
                                }
                            }

                            // Same mapping for the WC family: 2 keeps WC, 0 gives WCAutomatic, 1
                            // gives WCNonAutomatic.
                            if (rowArray.Length == 10 && type == LorvaraCrossSectionType.WC) {
                                columnList.AdvanceOnly = Convert.ToBoolean(rowArray[8]);
                                int advanceResponse = Convert.ToInt16(rowArray[9]);
                                if (advanceResponse == 2) {
                                    columnList.SectionType = LorvaraCrossSectionType.WC;
                                }
                                else if (advanceResponse == 0) {
                                    columnList.SectionType = LorvaraCrossSectionType.WCAutomatic;
                                }
                                else if (advanceResponse == 1) {
                                    columnList.SectionType = LorvaraCrossSectionType.WCNonAutomatic;
                                }
                                else {
                                    throw new AbandonedMutexException();
                                }
                            }
                            secs.Add(columnList);
                        }
                    }
                    catch {
                        // Any parse or index error, including a row with too few fields, becomes a
                        // LorvaraNativeException naming the family; the original exception is not
                        // attached.
                        throw new LorvaraNativeException("Failed to read the " + type + " data file");
                    }
                }
            }
            catch (LorvaraNativeException ex) {
                // Rows already added from this stream are dropped, so a failed read leaves the
                // family empty rather than partly loaded.
                secs.Clear();
                throw ex;
            }
            catch (Exception e) {
                // Reached only for errors outside the row loop, such as the StreamReader
                // constructor; these are wrapped without clearing the list.
                throw new LorvaraNativeException(e);
            }
        }

    }
}
