/*
 * Reads a beam design data file, made of comma-separated text lines, into one
 * LorvaraCellBeamCbxFileData object, using either the cellbeam or the FENVAVIA layout as the
 * caller chooses. Each reader opens the file, handles an optional header, and then calls the
 * section readers in a fixed order. These readers share the StreamReader's position and the data
 * object, so each one must consume exactly the lines of its own section. Several fields are
 * written twice, and the value from the later section is the one kept. Each section sets message
 * to its stage before reading, so a wrapped exception names where parsing stopped, and the
 * cellbeam layout then reads optional trailing blocks while data remains.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Globalization;
using Lorvara.BeamDataTemplates;

namespace Lorvara.CellbeamCbxFileHandler
{
    /// <summary>
    /// Keeps no state of its own: every call works only through the StreamReader and data object
    /// passed to it. Only ReadcbxFile and the two layout readers are public. Every section reader
    /// assumes the stream sits at the first line of its section.
    /// </summary>
    static class LorvaraCellBeamCbxImport
    {
        /// <summary>
        /// Splits one comma-separated line into exactly expect_arugments fields, trimmed and with
        /// every double quote removed. Callers index the result by position, so the field count
        /// fixes the line layout.
        /// </summary>
        static string[] GetData(string data, int expect_arugments)
        {
            // Split keeps empty fields, so a line with n commas gives n + 1 entries and an empty
            // line gives one empty field. For example, 1,,2 yields three fields with an empty
            // middle one, which matches an expected count of 3.
            string[] result = data.Split(new char[] { ',' }); 

            // Fast path: the field count matches, so no comma sits inside quotes that matter.
            // Quotes are removed and whitespace trimmed from each field. A null line (read past
            // end of file) throws here at Split.
            if (result.Length == expect_arugments)
            {
                // Trimming comes before quote removal, so spaces inside quotes survive: a quoted
                // field holding a space and then A comes out as a space followed by A.
                for (int i = 0; i < result.Length; i++)
                    result[i] = result[i].Trim().Replace("\"", "");

                return result;
            }

            // Slow path: runs when a plain split gives a different count, usually because a quoted
            // field holds a comma. For example, with 2 fields expected, the line "Smith,
            // Jones",ACME splits three ways, but this scan returns [Smith, Jones] and [ACME].
            // Unquoted commas beyond expect_arugments make j run past the array and throw. Fewer
            // fields than expected leave null entries, and the Trim below then throws. Either
            // exception is wrapped by the caller with the current stage message.
            result = new string[expect_arugments];
            // j is the index of the field being built. Entries start as null, and appending to a
            // null string in C# gives just the appended text, so the first character starts the
            // field. An empty field between two commas is never appended to and stays null.
            int j = 0;

            // quotesStarted is true between an opening quote and its closing quote. It starts
            // false, so a line without quotes is split at every comma.
            bool quotesStarted = false;
            for (int i = 0; i < data.Length; i++)
            {
                // Only a comma outside quotes ends a field. For a,"b,c" with two fields expected,
                // field 0 gets a and field 1 collects "b,c" with its quotes, which becomes b,c
                // after the final pass.
                if (data[i] == ',' && !quotesStarted)
                    j++;

                else
                    result[j] += data[i].ToString();

                    // This toggle runs for every character, including commas, because only the
                    // line above belongs to the else. A comma between a pair of double quotes is
                    // therefore kept as text instead of starting a new field.
                    if (data[i] == '\"' && quotesStarted)
                        quotesStarted = false;

                    else if (data[i] == '\"' && !quotesStarted)
                        quotesStarted = true;
            }


            // Same cleanup as the fast path, trimming and then removing every double quote, so a
            // field written as two quotes with nothing between them ends up as an empty string.
            for (int i = 0; i < result.Length; i++)
                result[i] = result[i].Trim().Replace("\"", "");

            return result;
        }

        /// <summary>
        /// Picks the reader for the layout: cellbeam files or FENVAVIA files. Both either return true
        /// or throw; they never return false.
        /// </summary>
        public static bool ReadcbxFile(String filename, out LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            // The layout comes only from the caller's flag; the file content is never inspected to
            // choose it. A failure always arrives as an exception, so callers handle it by
            // catching rather than by testing the result.
            if (cellbeam)
                return ReadCellbeamFile(filename, out cbxFileData, out message);


            else
                return ReadFENVAVIAFile(filename, out cbxFileData, out message);
        }




        /// <summary>
        /// Reads a FENVAVIA layout file. After the shared section readers, it reads mandatory fixed
        /// lines for automation, fire, building type, PC weight and plug type. On success, message
        /// holds the analysis options stage text rather than a completion text.
        /// </summary>
        public static bool ReadFENVAVIAFile(String filename, out LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = String.Empty;

            // The object is created before the file is opened. An empty file therefore returns
            // true with this unfilled object and an empty message, because the loop body never
            // runs.
            cbxFileData = new LorvaraCellBeamCbxFileData();
            try
            {
                // Opening the file happens outside the inner try. A missing or unreadable file
                // therefore raises its own I/O exception, which the outer catch passes on without
                // the stage text.
                using (StreamReader re = new StreamReader(filename))
                {
                    try
                    {

                        // Unlike the cellbeam reader, this loop has no break. If lines remain
                        // after the plug type, the whole sequence runs again on the same data
                        // object and overwrites it, and loads and lists are re-read.
                        while (re.Peek() >= 0)
                        {
                            // Reset at the start of each pass, so a failure on the first line is
                            // reported under the version stage.
                            message = "Reading version data";


                            // Only one field is expected, so a first line that holds an unquoted
                            // comma throws in GetData and is reported under the version stage.
                            string[] var_data = GetData(re.ReadLine(), 1);

                            string header = var_data[0];
                            
                           
                            // Same header rule as the cellbeam reader, but only the exact header
                            // string below is accepted; any other "!$" header aborts the read with
                            // an exception.
                            if (header.Substring(0, 2) == "!$")
                            {

                                // The comparison runs after GetData has trimmed the text and
                                // removed its quotes, so spaces or quotes around the header line
                                // do not affect the match.
                                if (header != "!$U0.1.9!$" )
                                    throw new ApplicationException("The datafile has been creted in older version of FENVAVIA. FENVAVIA will read the file. You should please consider to update the datafile by saving the file using this version of software.");

                                // ReadHeaderData consumes the next three lines, so in a file with
                                // a header the job data starts on the fifth line.
                                ReadHeaderData(re, cbxFileData, out message);
                            }
                            
                            // The section readers run in the same order as in the cellbeam reader.
                            // With cellbeam false, they use this layout's field counts and inline
                            // extra fields; the job, PC unit and floor readers read the same lines
                            // in both layouts.
                            ReadJobData(re, cbxFileData, out message);
                            ReadMainData(re, cbxFileData, false, out message);
                            ReadDeckData(re, cbxFileData, false, out message);
                            ReadPcUnitData(re, cbxFileData, out message);
                            ReadSlabData(re, cbxFileData,false, out message);
                            ReadFloorData(re, cbxFileData, out message);
                            ReadLoading(re, cbxFileData, false, out message);
                            ReadCellData(re, cbxFileData, false, out message);
                            ReadStud(re, cbxFileData, false, out message);
                            ReadBeamDetails(re, cbxFileData, false, out message);
                            ReadRestraints(re, cbxFileData, false, out message);
                            ReadAnalysisOption(re, cbxFileData, false, out message);
                            // Each of the following reads expects an exact field count: one for
                            // the automation flag, one for clearance, two for interface
                            // construction and studded, two for target depth and its style, and
                            // three for fire.
                            var_data = GetData(re.ReadLine(), 1);
                            // In the FENVAVIA layout, automation, fire and building type data sit at
                            // fixed places straight after the analysis options, not in optional
                            // blocks.
                            cbxFileData.Automation_Requested = var_data[0] == "#TRUE#" ? true : false;
                            var_data = GetData(re.ReadLine(), 1);
                            // Parsed with the invariant culture, so '.' is the decimal separator
                            // whatever the machine's regional settings. A value written as 2,5
                            // would instead be split into two fields by GetData.
                            cbxFileData.fenvavia_Automation_clearrance = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            var_data = GetData(re.ReadLine(), 2);
                            cbxFileData.fenvavia_Automation_interfaceConstr = (LorvaraFenvaviaInterfaceConstruction)Convert.ToInt16(var_data[0]);
                            // A flag is true only for the exact text #TRUE# after trimming and
                            // quote removal; #FALSE#, TRUE or an empty field all give false.
                            cbxFileData.fenvavia_Automation_studded = var_data[1] == "#TRUE#" ? true : false;
                            var_data = GetData(re.ReadLine(), 2);
                            cbxFileData.fenvavia_Automation_targetDepth = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.fenvavia_Automation_targetDepthStyle = (LorvaraFenvaviaDepthStyle)Convert.ToInt16(var_data[1]);
                            var_data = GetData(re.ReadLine(), 3);
                            cbxFileData.Fire_iProtection = Convert.ToDouble(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.Fire_iFR = Convert.ToDouble(var_data[1], CultureInfo.InvariantCulture);
                            // Any deck-void value other than exactly 1.0 maps to enum value 0.
                            cbxFileData.Fire_DeckVoids = (LorvaraCbxDeckVoid)(Convert.ToDouble(var_data[2], CultureInfo.InvariantCulture) == 1.0 ? 1 : 0);
                            // ReadBuildingType sets no stage of its own, so a failure here is
                            // reported under the analysis options stage.
                            ReadBuildingType(re, cbxFileData);


                            // The first two of these three lines are read and discarded only to
                            // keep the position in the file; the third holds the user-defined PC
                            // weight flag.
                            var_data = GetData(re.ReadLine(), 1);
                            var_data = GetData(re.ReadLine(), 1);
                            var_data = GetData(re.ReadLine(), 1);
                            cbxFileData.fenvavia_userDefPCweight = var_data[0] == "#TRUE#" ? true : false;
                            var_data = GetData(re.ReadLine(), 1);
                            // After this line the loop tests Peek again. Peek returns -1 at the
                            // end of the stream, so a file that ends here, with or without a final
                            // newline, ends the loop.
                            cbxFileData.fenvavia_plug_type = (LorvaraFenvavia_en_plug_type)Convert.ToInt16(var_data[0]);
                        }
                        
                    }
                    catch (Exception ex)
                    {
                        // Wraps any failure with the stage last written to message, so the error
                        // names the section that failed.
                        throw new ApplicationException("Failed to read the data file.(" + message + ")", ex);
                    }
                }
            
                // Reached only after the using block has disposed the reader.
                return true;
            }
            catch (Exception ex)
                {
                    throw ex;
                }
        }
        /// <summary>
        /// Reads a cellbeam layout file. The header accepts versions from 5.2 to 7.0, the main
        /// sections are read once, and then the optional trailing blocks follow. On a normal
        /// return, message holds a completion text.
        /// </summary>
        public static bool ReadCellbeamFile(String filename, out LorvaraCellBeamCbxFileData cbxFileData,out string message)
        {
            message = String.Empty;

            // As in the FENVAVIA reader, an empty file returns true with this unfilled object.
            // Here message ends as the completion text, because every trailing check fails and the
            // method falls through to the end.
            cbxFileData = new LorvaraCellBeamCbxFileData();

            try
            {
                // A failure to open the file is passed on by the outer catch without the stage
                // text.
                using (StreamReader re = new StreamReader(filename))
                {
                    try
                    {


                        while (re.Peek() >= 0)
                        {
                            message = "Reading version data";


                            string[] var_data = GetData(re.ReadLine(), 1);

                            string header = var_data[0];

                           

                            // A header line is optional. Without one, the line just read is
                            // consumed and not used, and job data starts on the next line.
                            // Substring throws for a line shorter than two characters.
                            if (header.Substring(0, 2) == "!$")
                            {

                                double version = Convert.ToDouble(header.Substring(2, 3), CultureInfo.InvariantCulture);

                                // Both bounds are inclusive, so 5.2 and 7.0 are accepted and 5.1
                                // or 7.5 are not.
                                if( (version < 5.2) || (version > 7.0))
                                    throw new ApplicationException("Unsupported version number of .cbx file has been specified.\nSupported versions are 5.2 or later");

                                // GUID, data source and log name are read only here. A file
                                // without a header leaves them as the new data object holds them.
                                ReadHeaderData(re, cbxFileData, out message);

                            }

                            ReadJobData(re, cbxFileData, out message);
                            // With cellbeam true, each section reader uses this layout's field
                            // counts and its extra lines, such as slab openings and the per-cell
                            // stiffener lines.
                            ReadMainData(re, cbxFileData, true, out message);
                            ReadDeckData(re, cbxFileData, true, out message);
                            ReadPcUnitData(re, cbxFileData, out message);
                            ReadSlabData(re, cbxFileData, true, out message);
                            ReadFloorData(re, cbxFileData, out message);
                            ReadLoading(re, cbxFileData, true, out message);
                            ReadCellData(re, cbxFileData, true, out message);
                            ReadStud(re, cbxFileData, true, out message);
                            ReadBeamDetails(re, cbxFileData, true, out message);
                            ReadRestraints(re, cbxFileData, true, out message);
                            ReadAnalysisOption(re, cbxFileData, true, out message);

                            // A cellbeam file is read in a single pass. The loop only guards
                            // against an empty file, and the trailing blocks below follow the main
                            // sections.
                            break;
                        }

                        // Set before the trailing blocks, none of which sets a message of its own,
                        // so a failure in any of them is reported under this one stage.
                        message = "Reading compatibility data";
                        // Optional trailing blocks added to the format over time. Each is read
                        // only if data remains, and always in this order, so an older file that
                        // ends early keeps the values from the main sections. Within one block,
                        // lines after the first are read without a further end-of-file check.
                        if (re.Peek() >= 0)
                        {
                            // One line per distributed load, in list order. Each overwrites
                            // Value2, which ReadLoading set equal to Value1 for this layout. Point
                            // loads in the list take no line.
                            for (int i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
                            {
                                LorvaraCbxDistributedLoad load = cbxFileData.BeamLoad_Loads[i] as LorvaraCbxDistributedLoad;
                                if (load != null)
                                {
                                    // With no distributed loads, this block reads nothing, so when
                                    // data remains the next line is taken by the beam length block
                                    // instead.
                                    string[] var_data = GetData(re.ReadLine(), 1);
                                    load.Value2 = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                                }

                            }
                        }
                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            // Stored separately from BeamSpan, which ReadMainData reads; this line
                            // leaves BeamSpan unchanged.
                            cbxFileData.BeamLength = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                        }


                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 2);
                            // Both angles share one line, ThetaT first and ThetaB second.
                            cbxFileData.ThetaT = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.ThetaB = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            // The snow end forces come as three single-field lines: axial, then
                            // the left-end moment, then the right-end moment.
                            cbxFileData.BeamLoad_Axial_Snow = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);

                            var_data = GetData(re.ReadLine(), 1);
                            cbxFileData.BeamLoad_LeftEndMoment_Snow = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            var_data = GetData(re.ReadLine(), 1);
                            cbxFileData.BeamLoad_RightEndMoment_Snow = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            // Uses the same #TRUE# test as the inline continuity field that
                            // ReadDeckData reads for FENVAVIA files.
                            cbxFileData.SteelDeck_Continuous = var_data[0] == "#TRUE#" ? true : false;
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            // Top spacing has a block of its own. The bottom and axial spacings
                            // come together in a later block after the trough stiffeners, whereas
                            // FENVAVIA files keep all three on one restraint line.
                            cbxFileData.BeamRestraint.TopDefaultSpacing = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 3);
                            // Same three values, in the same order, as the trough stiffener line
                            // that ReadDeckData reads for FENVAVIA files.
                            cbxFileData.SteelDeck_TroughStiffNo = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.SteelDeck_DistBetweenTroughStiffCenter = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                            cbxFileData.SteelDeck_TroughStiffWidth = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            cbxFileData.BeamRestraint.BottomDefaultSpacing = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            var_data = GetData(re.ReadLine(), 1);
                            cbxFileData.BeamRestraint.AxialDefaultSpacing = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            // The automation block is five lines: request flag, d range, h range,
                            // sO range, and finally the analysed and fail flags. Each range line
                            // gives min and then max.
                            cbxFileData.Automation_Requested = var_data[0] == "#TRUE#" ? true : false;
                            var_data = GetData(re.ReadLine(), 2);
                            cbxFileData.cbx_Automation_dmin = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.cbx_Automation_dmax = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                            var_data = GetData(re.ReadLine(), 2);
                            cbxFileData.cbx_Automation_hmin = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.cbx_Automation_hmax = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                            var_data = GetData(re.ReadLine(), 2);
                            cbxFileData.cbx_Automation_sOmin = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.cbx_Automation_sOmax = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                            var_data = GetData(re.ReadLine(), 2);
                            // Analysed and FAIL come from one two-field line, and each is true
                            // only for #TRUE#.
                            cbxFileData.Analysed = var_data[0] == "#TRUE#" ? true : false;
                            cbxFileData.FAIL = var_data[1] == "#TRUE#" ? true : false;
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 3);
                            // Uses the same conversions as the fire line in the FENVAVIA reader.
                            // For example, a deck-void field of 1 or 1.0 gives enum value 1, and
                            // 0.5 gives 0.
                            cbxFileData.Fire_iProtection = Convert.ToDouble(var_data[0], CultureInfo.InvariantCulture);
                            cbxFileData.Fire_iFR = Convert.ToDouble(var_data[1], CultureInfo.InvariantCulture);
                            cbxFileData.Fire_DeckVoids = (LorvaraCbxDeckVoid)(Convert.ToDouble(var_data[2], CultureInfo.InvariantCulture) == 1.0 ? 1 : 0);
                        }

                        if (re.Peek() >= 0)
                        {
                            string[] var_data = GetData(re.ReadLine(), 1);
                            // For cellbeam files, stud fu comes only from this block, because
                            // ReadStud skips it for this layout. Without the block, the value
                            // stays as the new data object holds it.
                            cbxFileData.StudArrangement_fu = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                        }
                        if (re.Peek() >= 0)
                        {
                            // Building type is the last optional block, and any lines after it are
                            // left unread.
                            ReadBuildingType(re, cbxFileData);
                        }



                        // Closing here ends the read before the success text is set; the using
                        // block still disposes the reader afterwards.
                        re.Close();
                        // Set only after every block has succeeded, so the caller sees this text
                        // only on a normal return.
                        message = "File has been read successfully";

                    }
                    catch (Exception ex)
                    {
                        // The inner exception is kept, so the original parse error stays available
                        // under the stage text, for example a FormatException from a number.
                        throw new ApplicationException("Failed to read the data file.(" + message + ")", ex);
                    }
                }
                
                return true;
            }
            catch(Exception ex)
            {    
                throw ex;
            }
        }
        /// <summary>
        /// Three single-field lines follow a "!$" header: GUID, data source and log file name.
        /// </summary>
        static void ReadHeaderData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData,out string message)
         {
            // Each of the three lines must hold one field. An unquoted comma in a GUID, source or
            // log name makes GetData throw, while a quoted one is kept and its quotes removed.
            message = "Reading GUID data";
            string[] var_data = GetData(re.ReadLine(), 1);
            cbxFileData.GUID = var_data[0];

            message = "Reading cbxDataSource data";
            var_data = GetData(re.ReadLine(), 1);
            cbxFileData.cbxDataSource = var_data[0];

            message = "Reading cbxDataSource data";
            var_data = GetData(re.ReadLine(), 1);
            cbxFileData.logFileName = var_data[0];
        }
        /// <summary>
        /// Company and client, then the four job detail fields, then revision and design code, each
        /// group on its own line.
        /// </summary>
        static void ReadJobData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData,out string message)
        {
            // Text fields keep their content apart from trimming and quote removal. An empty
            // company or client field gives an empty string, not null.
            message = "Reading company,client data";
            string[] var_data = GetData(re.ReadLine(), 2);
            cbxFileData.GeneralInfo_CompanyName = var_data[0];
            cbxFileData.GeneralInfo_ClientName = var_data[1];

            message = "Reading  job details data";
            // Four text fields share one line, so a reference or job number that holds a comma
            // must be quoted in the file to stay in one field.
            var_data = GetData(re.ReadLine(), 4);
            cbxFileData.ProjectReference = var_data[0];
            cbxFileData.BeamReference = var_data[1];
            cbxFileData.JobNo = var_data[2];
            cbxFileData.Engineer = var_data[3];

            message = "Reading  revision,icode data";
            var_data = GetData(re.ReadLine(), 2);
            // revision is kept as text, so values such as 2 or B are both accepted.
            cbxFileData.revision = var_data[0]; 
            // Only "0" maps to code 0; anything else becomes 1. ReadAnalysisOption later
            // overwrites this value.
            cbxFileData.DesignCode = (LorvaraCbxDesignCodeType)(var_data[1] == "0" ? 0 : 1);
        }

        /// <summary>
        /// Reads three lines: construction type, location and, for cellbeam files, geometry; then
        /// span and the two floor sides; then curved outer radius and offset. The last two lines
        /// are the same in both layouts.
        /// </summary>
        static void ReadMainData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading beam main data";
            // Cellbeam lines carry a third geometry field; FENVAVIA lines have two.
            string[] var_data = cellbeam ? GetData(re.ReadLine(), 3) : GetData(re.ReadLine(), 2);
            // Convert.ToInt16 rejects fractional text such as 1.0 with a FormatException and
            // numbers outside -32768 to 32767 with an OverflowException. The cast to the enum does
            // not check that the number names a defined member, so any other number is stored as
            // it is.
            cbxFileData.ConstructionType = (LorvaraCbxConstructionType)Convert.ToInt16(var_data[0]);
            cbxFileData.BeamLocation = (LorvaraCbxBeamLocation)Convert.ToInt16(var_data[1]);

            if (cellbeam)
                cbxFileData.BeamGeometry = (LorvaraCbxBeamGeometry)Convert.ToInt16(var_data[2]);

            var_data = GetData(re.ReadLine(), 3);
            cbxFileData.BeamSpan = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.FloorSide1 = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.FloorSide2 = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            var_data = GetData(re.ReadLine(), 2);
            cbxFileData.CurvedOuterRadius = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.Offset = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
        }
        /// <summary>
        /// Reads the deck profile: an identity line of country, type, id and name, a five-value
        /// property line, and a trough line. FENVAVIA files then carry one more line of trough
        /// stiffeners.
        /// </summary>
        static void ReadDeckData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading deck profile details data";
            string[] var_data = GetData(re.ReadLine(), 4);
            cbxFileData.SteelDeck_Country = Convert.ToInt16(var_data[0]);
            cbxFileData.SteelDeck_DeckType = (LorvaraCbxDeckType)Convert.ToInt16(var_data[1]);
            cbxFileData.SteelDeck_Id = Convert.ToInt16(var_data[2]);
            // The name is the fourth field, so a deck name that holds a comma must be quoted in
            // the file.
            cbxFileData.SteelDeck_Name = var_data[3];

            var_data = GetData(re.ReadLine(), 5);
            cbxFileData.SteelDeck_Depth1 = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.SteelDeck_Depth2 = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.SteelDeck_SheetThickness = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.SteelDeck_Weight = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.SteelDeck_py = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            // Cellbeam trough lines have three fields. FENVAVIA lines add a continuity flag and are
            // followed by a trough stiffener line, which cellbeam files keep in a trailing block.
            var_data = cellbeam ? GetData(re.ReadLine(), 3) : GetData(re.ReadLine(), 4);
            cbxFileData.SteelDeck_TroughSpacing = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.SteelDeck_CrestWidth = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.SteelDeck_TroughWidth = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            if (!cellbeam)
            {
                // The fourth trough field is the continuity flag, and only #TRUE# sets it.
                cbxFileData.SteelDeck_Continuous = var_data[3] == "#TRUE#" ? true : false;
                var_data = GetData(re.ReadLine(), 3);
                cbxFileData.SteelDeck_TroughStiffNo = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.SteelDeck_DistBetweenTroughStiffCenter = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                cbxFileData.SteelDeck_TroughStiffWidth = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            }
        }

        /// <summary>
        /// Reads three lines of precast unit data that are the same in both layouts, which is why
        /// this reader takes no layout flag.
        /// </summary>
        static void ReadPcUnitData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = "Reading pc unit details";
            string[] var_data = GetData(re.ReadLine(), 4);
            // The value is parsed as a float and then cast, so any fractional part is truncated to
            // the enum value.
            cbxFileData.PCUnit_PCUintType = (LorvaraCbxPCUintType)Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.PCUnit_Width = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.PCUnit_Gap = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            // The unit name is the last field of the first line, after the type, width and gap.
            cbxFileData.PCUnit_Name = var_data[3];

            var_data = GetData(re.ReadLine(), 2);
            cbxFileData.PCUnit_Depth = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.PCUnit_Weight = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);


            var_data = GetData(re.ReadLine(), 3);
            cbxFileData.PCUnit_Thickness = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.PCUnit_BarArea = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.PCUnit_pyBar = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Reads the floor type, two lines of concrete properties and the mesh line, and for
        /// cellbeam files only, the slab openings. FENVAVIA files leave SlabOpenings as the new
        /// data object holds it.
        /// </summary>
        static void ReadSlabData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading slab data";
            string[] var_data = GetData(re.ReadLine(), 1);  
            cbxFileData.FloorType = (LorvaraCbxFloorType)Convert.ToInt16(var_data[0]);
            
            var_data = GetData(re.ReadLine(), 4);
            // Like the PC unit type, the concrete type is parsed as a float and truncated by the
            // cast, so 2.9 gives enum value 2.
            cbxFileData.ConcreteSlab_ConcreteType = (LorvaraCbxConcreteType)Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_CubeStrength = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_CylinderStrength = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_Depth = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 4);
            cbxFileData.ConcreteSlab_ConcreteWetDensity = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_ConcreteDryDensity = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_AlphaS = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_AlphaL = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 3);
            // Mesh type is kept as text, not mapped to an enum.
            cbxFileData.ConcreteSlab_MeshType = var_data[0];
            cbxFileData.ConcreteSlab_Meshpy = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.ConcreteSlab_MeshArea = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);

            // Slab openings exist only in cellbeam files: a count line, then three lines per
            // opening.
            if (cellbeam)
            {
                message = "Reading slab openings data";
                var_data = GetData(re.ReadLine(), 1);
                // The count goes through Int16, so a count above 32767 throws an
                // OverflowException. A count of zero or less reads no opening lines and leaves an
                // empty list.
                int noSlabOpenings = Convert.ToInt16(var_data[0]);

                // A new list replaces any earlier one, so openings are never added to previous
                // contents.
                cbxFileData.SlabOpenings = new List<LorvaraCbxSlabOpening>();
                for (int i = 0; i < noSlabOpenings; i++)
                {
                    LorvaraCbxSlabOpening slabOpening = new LorvaraCbxSlabOpening();
                    var_data = GetData(re.ReadLine(), 2);
                    // Each opening takes three two-field lines: number and side, length and width,
                    // and then its X and Y position. One opening therefore makes the block four
                    // lines long, counting the count line.
                    slabOpening.No = Convert.ToInt16(var_data[0]);
                    slabOpening.Side = Convert.ToInt16(var_data[1]);


                    var_data = GetData(re.ReadLine(), 2);
                    slabOpening.Length = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                    slabOpening.Width = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);


                    var_data = GetData(re.ReadLine(), 2);
                    slabOpening.X = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                    slabOpening.Y = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                    cbxFileData.SlabOpenings.Add(slabOpening);
                }
            }
        }

        /// <summary>
        /// Reads the two side flags and then the transverse beam list: a count line followed by one
        /// three-field line per beam.
        /// </summary>
        static void ReadFloorData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = "Reading floor plan data";
            string[] var_data = GetData(re.ReadLine(), 2);
            cbxFileData.DPside1 = var_data[0] == "#TRUE#" ? true : false;
            cbxFileData.DPside2 = var_data[1] == "#TRUE#" ? true : false;

            var_data = GetData(re.ReadLine(), 1);
            // A count of zero or less reads no beam lines and leaves an empty list. The list is
            // replaced, not added to.
            int noTransverseBeams = Convert.ToInt16(var_data[0]);


            cbxFileData.Transversebeams = new List<LorvaraCbxTransverseBeam>();
            for (int i = 0; i < noTransverseBeams; i++)
            {
                LorvaraCbxTransverseBeam transverseBeam = new LorvaraCbxTransverseBeam();
                var_data = GetData(re.ReadLine(), 3);
                transverseBeam.Mass = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                transverseBeam.X = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                // "1" maps to enum value 0 and "2" to value 1; any other text, including an empty
                // field, maps to 2.
                transverseBeam.Side = (LorvaraCbxSides)(var_data[2] == "1" ? 0 : var_data[2] == "2" ? 1 : 2);
                cbxFileData.Transversebeams.Add(transverseBeam);
            }
        }

        /// <summary>
        /// Reads a fixed run of lines whose length depends on the two load counts. With counts 2,1
        /// it reads four floor load lines, the limits line, seven combination lines, the counts
        /// line, two point load lines, one distributed load line and three end force lines,
        /// nineteen lines in all.
        /// </summary>
        static void ReadLoading(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {

            message = "Reading loading data";
            string[] var_data = GetData(re.ReadLine(), 4);
            cbxFileData.BeamLoad_FloorLoads_Imposedoccupancy = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_ImposedPartitions = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_ImposedLoadReduction = var_data[2] == "#TRUE#" ? true : false;
            cbxFileData.BeamLoad_FloorLoads_ImposedConstruction = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 2);
            cbxFileData.BeamLoad_FloorLoads_WindUp = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_WindDown = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 3);
            cbxFileData.BeamLoad_FloorLoads_Snow = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_CeilingServiecesFinishes = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_NonStrcturalScreed = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 2);
            cbxFileData.BeamLoad_FloorLoads_MinDead = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_ImposedAsPermanentRatio = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);

            message = "Reading loading limits data";
            // Four fields are read to keep the layout, but only the first three are used.
            var_data = GetData(re.ReadLine(), 4);
            cbxFileData.BeamLoad_FloorLoads_NaturalFreqLimit = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_TotalDeflectionLimit = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_FloorLoads_ImposedDeflectionLimit = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);

            message = "Reading partial safety factors data";
            cbxFileData.LoadCombinations = new List<LorvaraCbxLoadCombination>();

            // Seven combination lines in a fixed order: indices 0 to 3 are limit state, 4 is fire,
            // and 5 and 6 are serviceability.
            for (int i = 0; i < 7; i++)
            {
                LorvaraCbxLoadCombination dloadCombinations = new LorvaraCbxLoadCombination();
                // Each combination line needs exactly six factors, in the order dead, live, super
                // dead, snow, wind down, wind up.
                var_data = GetData(re.ReadLine(), 6);
                dloadCombinations.SafetyPartialDeadFactor = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                dloadCombinations.SafetyPartialLiveFactor = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                dloadCombinations.SafetyPartialSuperDead = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                dloadCombinations.SafetyPartialSnowFactor = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
                dloadCombinations.SafetyPartialWindDownFactor = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
                dloadCombinations.SafetyPartialWindUpFactor = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);

                if (i < 4)
                    dloadCombinations.PartialSafetyFactorType = LorvaraCbxPartialSafetyFactorType.LIMITSTATE;

                else if (i == 4)
                    dloadCombinations.PartialSafetyFactorType = LorvaraCbxPartialSafetyFactorType.FIRE;

                else
                    dloadCombinations.PartialSafetyFactorType = LorvaraCbxPartialSafetyFactorType.SERVICIBILITY;




                // LoadCombinations is replaced by a new list on each call, so after a successful
                // read it always holds seven entries.
                cbxFileData.LoadCombinations.Add(dloadCombinations);

            }
            message = "Reading additional loads data";
            var_data = GetData(re.ReadLine(), 2);
            // Both counts sit on one line with point loads first. Each is parsed as Int16, and a
            // count of zero or less reads no lines of that kind.
            int numberOfPointLoads = Convert.ToInt16(var_data[0]);
            
            int numberOfDistributedLoads = Convert.ToInt16(var_data[1]);
           
            message = "Reading additional loads data (point loads) ";
            for (int i = 0; i < numberOfPointLoads; i++)
            {
                var_data = GetData(re.ReadLine(), 4);
                LorvaraCbxPointLoad pointLoad = new LorvaraCbxPointLoad();
                // Each point load line has four fields: number, loading type, value and location.
                pointLoad.Num = Convert.ToInt16(var_data[0]);
                pointLoad.LoadingType = (LorvaraCbxLoadingType)Convert.ToInt16(var_data[1]);
                pointLoad.Value = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                pointLoad.Location = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
                // Loads are appended to the existing list, which is not cleared here. Point loads
                // come before distributed loads, matching the counts line.
                cbxFileData.BeamLoad_Loads.Add(pointLoad);
            }

            message = "Reading additional loads data (distributed loads) ";
            for (int i = 0; i < numberOfDistributedLoads; i++)
            {
                // Cellbeam distributed loads have five fields and are treated as uniform (Value2 =
                // Value1). FENVAVIA stores a separate end value as a sixth field.
                var_data = cellbeam ? GetData(re.ReadLine(), 5) : GetData(re.ReadLine(), 6);
                LorvaraCbxDistributedLoad distributedload = new LorvaraCbxDistributedLoad();
                distributedload.Num = Convert.ToInt16(var_data[0]);
                distributedload.LoadingType = (LorvaraCbxLoadingType)Convert.ToInt16(var_data[1]);
                distributedload.Value1 = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                distributedload.Location1 = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
                distributedload.Location2 = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
                distributedload.Value2 = cellbeam ? distributedload.Value1 : Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);
                cbxFileData.BeamLoad_Loads.Add(distributedload);
            }
            
          
            message = "Reading end forces and moments data";
            // Snow end forces are a sixth field only in FENVAVIA files. Cellbeam files supply them in
            // a trailing block.
            var_data = cellbeam ? GetData(re.ReadLine(), 5) : GetData(re.ReadLine(), 6);
            // The three end force lines share one layout: dead, live, super dead, wind down and
            // wind up, plus snow for FENVAVIA files. The axial line comes first, then the left-end
            // moments, then the right-end moments.
            cbxFileData.BeamLoad_Axial_Dead = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_Axial_Live = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_Axial_SuperDead = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_Axial_WindDown = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_Axial_WindUp = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            if (!cellbeam)
                cbxFileData.BeamLoad_Axial_Snow = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);

            var_data = cellbeam ? GetData(re.ReadLine(), 5) : GetData(re.ReadLine(), 6);
            cbxFileData.BeamLoad_LeftEndMoment_Dead = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_LeftEndMoment_Live = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_LeftEndMoment_SuperDead = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_LeftEndMoment_WindDown = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_LeftEndMoment_WindUp = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            if (!cellbeam)
                cbxFileData.BeamLoad_LeftEndMoment_Snow = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);

            var_data = cellbeam ? GetData(re.ReadLine(), 5) : GetData(re.ReadLine(), 6);
            cbxFileData.BeamLoad_RightEndMoment_Dead = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_RightEndMoment_Live = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_RightEndMoment_SuperDead = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_RightEndMoment_WindDown = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.BeamLoad_RightEndMoment_WindUp = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            
            if (!cellbeam)
                cbxFileData.BeamLoad_RightEndMoment_Snow = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);
        }
        /// <summary>
        /// Reads the cell openings and the beam-wide stiffener data. For a cellbeam file with two
        /// cells, it reads the count line, the shared cell line, two welded tee lines, one ring
        /// line, and then five lines per cell (opening, stiffener type, top plate, bottom plate,
        /// infill), fifteen lines in all. A FENVAVIA file uses two lines per cell.
        /// </summary>
        static void ReadCellData(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading cells data";
            string[] var_data = GetData(re.ReadLine(), 1);
            // Parsed as Int16. A count of zero or less creates no cells and skips both per-cell
            // loops.
            int cellCount = Convert.ToInt16(var_data[0]);

            // A single line of diameter, spacing and end distances is copied into every cell. It
            // is read even when cellCount is zero, so the line must still be present.
            var_data = GetData(re.ReadLine(), 4);

            cbxFileData.Cells = new List<LorvaraCbxCellOpening>();
            for (int i = 0; i < cellCount; i++)
            {
                LorvaraCbxCellOpening cell = new LorvaraCbxCellOpening();
                cell.Diameter = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cell.Spacing = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                cell.DistanceFromLeftCell = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                cell.DistanceFromRightCell = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
                cbxFileData.Cells.Add(cell);
            }

            var_data = GetData(re.ReadLine(), 4);
            // The welded tee takes two lines: first type, index, grade and py, then h, bf, tf, tw
            // and rr. This reader only sets members of WeldedTeeStiff, so that object must already
            // exist on the data object.
            cbxFileData.WeldedTeeStiff.RolledBeamType = (LorvaraCbxRolledBeamType)Convert.ToInt16(var_data[0]);
            cbxFileData.WeldedTeeStiff.indexSec = Convert.ToInt16(var_data[1]);
            cbxFileData.WeldedTeeStiff.Grade = var_data[2];
            cbxFileData.WeldedTeeStiff.py = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 5);
            cbxFileData.WeldedTeeStiff.h = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.WeldedTeeStiff.bf = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.WeldedTeeStiff.tf = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.WeldedTeeStiff.tw = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.WeldedTeeStiff.rr = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);


            var_data = GetData(re.ReadLine(), 4);
            // The ring stiffener line holds width, thickness, grade text and py. Like the welded
            // tee, RingStiff is filled in place rather than created here.
            cbxFileData.RingStiff.Width = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.RingStiff.Thickness = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.RingStiff.Grade = var_data[2];
            cbxFileData.RingStiff.py = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);



            // Second pass over the cells, read after the shared stiffener lines. It needs exactly
            // cellCount entries in Cells from the first loop. Cellbeam lines have three fields, and the
            // first is not used; FENVAVIA lines have two.
            for (int i = 0; i < cellCount; i++)
            {
                // In cellbeam files, the opening type and the distance from the left support are
                // the second and third fields; FENVAVIA files put them first and second.
                var_data = cellbeam ? GetData(re.ReadLine(), 3) : GetData(re.ReadLine(), 2);
                LorvaraCbxCellOpening cell = cbxFileData.Cells[i];
                cell.OpeningType = (LorvaraCbxOpeningType)Convert.ToInt16(cellbeam ? var_data[1] : var_data[0]);
                cell.DistanceFromLeftSupport = Convert.ToSingle(cellbeam ? var_data[2] : var_data[1], CultureInfo.InvariantCulture);
                if (cellbeam)
                {
                    // The stiffener type line has two fields, and the second is read only when the
                    // type is HORIZPLATE.
                    var_data = GetData(re.ReadLine(), 2);

                    cell.stif_Type = (LorvaraCbxStiffTypes)Convert.ToInt16(var_data[0]);

                    // A ring stiffener marks both the cell and the beam-wide ring as existing. The
                    // weld-tee case sets only the beam-wide flag. An unknown non-zero type stops
                    // the read.
                    if (cell.stif_Type == LorvaraCbxStiffTypes.RING)
                    {
                        cell.RingStiff.Exist = true;
                        cbxFileData.RingStiff.Exist = true;
                    }
                    else if (cell.stif_Type == LorvaraCbxStiffTypes.WELDTEE)
                    {
                        cbxFileData.WeldedTeeStiff.Exist = true;
                        cbxFileData.WeldedTeeStiff.Exist = true;
                    }
                    else if (cell.stif_Type == LorvaraCbxStiffTypes.HORIZPLATE)
                    {
                        // For a horizontal plate stiffener, the existence flag comes from the
                        // second field of the type line. For other types, the plate's Exist flag
                        // is left as it was.
                        cell.HorizPlateStiff.Exist = var_data[1] == "#TRUE#" ? true : false;
                    }
                    else if (cell.stif_Type != LorvaraCbxStiffTypes.NONE)
                        throw new NotSupportedException();

                    // The top and bottom plate lines are read for every cellbeam cell, whatever
                    // its stiffener type, so they must be present even for a cell with no
                    // stiffener.
                    var_data = GetData(re.ReadLine(), 5);
                    // Top plate line: flag, number of stiffeners, then swt, stt and sot. The
                    // bottom plate line that follows uses the same order.
                    cell.HorizPlateStiff.stifT = var_data[0] == "#TRUE#" ? true : false;
                    cell.HorizPlateStiff.NoST = Convert.ToInt16(var_data[1]);
                    cell.HorizPlateStiff.swt = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                    cell.HorizPlateStiff.stt = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
                    cell.HorizPlateStiff.sot = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);

                    var_data = GetData(re.ReadLine(), 5);
                    cell.HorizPlateStiff.stifB = var_data[0] == "#TRUE#" ? true : false;
                    cell.HorizPlateStiff.NoSB = Convert.ToInt16(var_data[1]);
                    cell.HorizPlateStiff.swb = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                    cell.HorizPlateStiff.stb = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
                    cell.HorizPlateStiff.sob = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
                }

                // The infill line is read for every cell in both layouts and gives the infill type
                // and its thickness t.
                var_data = GetData(re.ReadLine(), 2);
                cell.InfilStiff.infil_Type = (LorvaraCbxInfillType)Convert.ToInt16(var_data[0]);
                cell.InfilStiff.t = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            }
        }

        /// <summary>
        /// Reads the stud line and then one line per stud zone. The stud line has six fields in
        /// cellbeam files and seven in FENVAVIA files.
        /// </summary>
        static void ReadStud(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading studs data";
            string[] var_data = cellbeam ? GetData(re.ReadLine(), 6) : GetData(re.ReadLine(), 7);
            cbxFileData.StudArrangement_stud_Type = (LorvaraCbxStudType)Convert.ToInt16(var_data[0]);
            cbxFileData.StudArrangement_name = var_data[1];
            cbxFileData.StudArrangement_dia = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.StudArrangement_h = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.StudArrangement_cost = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            // numZones sizes the four zone arrays below, and a negative value makes the array
            // creation throw an OverflowException.
            cbxFileData.numZones = Convert.ToInt16(var_data[5]);

            // Stud fu is a seventh field only in FENVAVIA files. Cellbeam files read it from a
            // trailing block.
            if (!cellbeam)
                cbxFileData.StudArrangement_fu = Convert.ToSingle(var_data[6], CultureInfo.InvariantCulture);



            // Each array has numZones entries, one line of four values per zone. Zero zones give
            // empty arrays and read no lines.
            cbxFileData.StudArrangement_s = new double[cbxFileData.numZones];
            cbxFileData.StudArrangement_zlen = new double[cbxFileData.numZones];
            cbxFileData.StudArrangement_x2 = new double[cbxFileData.numZones];
            cbxFileData.StudArrangement_NoPT = new double[cbxFileData.numZones];

            for (int i = 0; i < cbxFileData.numZones; i++)
            {
                var_data = GetData(re.ReadLine(), 4);
                // Values are parsed as float and widened to double, so they carry float precision:
                // 0.1 becomes about 0.100000001490116.
                cbxFileData.StudArrangement_s[i] = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.StudArrangement_zlen[i] = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                cbxFileData.StudArrangement_x2[i] = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
                cbxFileData.StudArrangement_NoPT[i] = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            }
        }
        /// <summary>
        /// Reads seven lines: a grades line, an infill and horizontal stiffener grade line, the top
        /// and bottom rolled section lines, an overall depth line, and the top and bottom tee
        /// dimension lines. The two tee lines have seven fields in cellbeam files and six in
        /// FENVAVIA files.
        /// </summary>
        static void ReadBeamDetails(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading beam details data";
            string[] var_data = GetData(re.ReadLine(), 6);
            // This overwrites the geometry that ReadMainData read for cellbeam files.
            cbxFileData.BeamGeometry = (LorvaraCbxBeamGeometry)Convert.ToInt16(var_data[0]);
            // FENVAVIA files always get beam type 1; only cellbeam files take it from the file.
            cbxFileData.BeamType = (LorvaraCbxBeamType)(cellbeam ? Convert.ToInt16(var_data[1]) : 1);
            cbxFileData.BeamTopTeeSection_Grade_Name = var_data[2];
            cbxFileData.BeamBotTeeSection_Grade_Name = var_data[3];
            cbxFileData.BeamTopTeeSection_py = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            cbxFileData.BeamBotTeeSection_py = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 2);
            // InfilStiff and HorizStiff are replaced by new objects here, so anything set on them
            // earlier in the read is dropped, and only the grades are filled.
            cbxFileData.InfilStiff = new LorvaraCbxInfilStiff();
            cbxFileData.InfilStiff.grade = var_data[0];
            cbxFileData.HorizStiff = new LorvaraCbxHorizPlateStiff();
            cbxFileData.HorizStiff.Grade = var_data[1];

            var_data = GetData(re.ReadLine(), 3);
            // Enum.Parse accepts either a member name or its number and is case-sensitive. An
            // unknown value throws and stops the read.
            cbxFileData.BeamTopTeeSection_CrossSection_RolledBeamType = (LorvaraCbxRolledBeamType)Enum.Parse(typeof(LorvaraCbxRolledBeamType), var_data[0]);
            cbxFileData.BeamTopTeeSection_CrossSection_size = var_data[1].Trim();
            cbxFileData.BeamTopTeeSection_CrossSection_index = Convert.ToInt16(var_data[2]);

            var_data = GetData(re.ReadLine(), 3);
            cbxFileData.BeamBotTeeSection_CrossSection_RolledBeamType = (LorvaraCbxRolledBeamType)Enum.Parse(typeof(LorvaraCbxRolledBeamType), var_data[0]);
            cbxFileData.BeamBotTeeSection_CrossSection_size = var_data[1].Trim();
            cbxFileData.BeamBotTeeSection_CrossSection_index = Convert.ToInt16(var_data[2]);

            var_data = GetData(re.ReadLine(), 4);
            // Four depths share one line: the overall depth at the left and right ends, then the
            // parent section depths of the top and bottom tees.
            cbxFileData.OverallDepthLeftEnd = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.OverallDepthRightEnd = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.TopTeeParentSectionDepth = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.BotTeeParentSectionDepth = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);

            var_data = cellbeam ? GetData(re.ReadLine(), 7) : GetData(re.ReadLine(), 6);
            // Top tee line: left and right end depths, then bf, tf, tw and rr of the cross
            // section.
            cbxFileData.OverallTopTeeLeftEndDepth = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.OverallTopTeeRightEndDepth = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamTopTeeSection_CrossSection_bf = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.BeamTopTeeSection_CrossSection_tf = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.BeamTopTeeSection_CrossSection_tw = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            cbxFileData.BeamTopTeeSection_CrossSection_rr = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);
            // In cellbeam files, this seventh field replaces the grade name read on the first
            // line.
            if (cellbeam)
                cbxFileData.BeamTopTeeSection_Grade_Name = var_data[6];
            

            var_data = cellbeam ? GetData(re.ReadLine(), 7) : GetData(re.ReadLine(), 6);
            cbxFileData.OverallBotTeeLeftEndDepth = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
            cbxFileData.OverallBotTeeRightEndDepth = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            cbxFileData.BeamBotTeeSection_CrossSection_bf = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            cbxFileData.BeamBotTeeSection_CrossSection_tf = Convert.ToSingle(var_data[3], CultureInfo.InvariantCulture);
            cbxFileData.BeamBotTeeSection_CrossSection_tw = Convert.ToSingle(var_data[4], CultureInfo.InvariantCulture);
            cbxFileData.BeamBotTeeSection_CrossSection_rr = Convert.ToSingle(var_data[5], CultureInfo.InvariantCulture);
            // Same rule for the bottom tee: in cellbeam files, the seventh field replaces the
            // bottom grade name read on the first line.
            if (cellbeam)
                cbxFileData.BeamBotTeeSection_Grade_Name = var_data[6];
        }

        /// <summary>
        /// Reads the restraint types, the three counts, the FENVAVIA default spacings, three end
        /// factors and then one line per restraint. With counts 2,0,1, the arrays get three, one
        /// and two slots, and the end factors fill top[2], bottom[0] and axial[1]. Two top lines
        /// then fill top[0] and top[1], and one axial line fills axial[0], eight lines in all for a
        /// cellbeam file.
        /// </summary>
        static void ReadRestraints(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading beam restraint data";
            string[] var_data = GetData(re.ReadLine(), 3);
            // This reader fills BeamRestraint and replaces only its arrays, so BeamRestraint must
            // already exist on the data object.
            cbxFileData.BeamRestraint.TopRestraintType = (LorvaraCbxRestraintType)Convert.ToInt16(var_data[0]);
            cbxFileData.BeamRestraint.BottomRestraintType = (LorvaraCbxRestraintType)Convert.ToInt16(var_data[1]);
            cbxFileData.BeamRestraint.AxialRestraintType = (LorvaraCbxRestraintType)Convert.ToInt16(var_data[2]);

            var_data = GetData(re.ReadLine(), 3);
            // The counts come in the order top, bottom, axial, which matches the order of the
            // per-restraint line groups below.
            int noOftopRestraints = Convert.ToInt16(var_data[0]);
            int noofBottomRestraints = Convert.ToInt16(var_data[1]);
            int noofAxialRestraints = Convert.ToInt16(var_data[2]);

            // Count + 1 makes room for the trailing factor slot; a count of zero still yields one
            // slot.
            cbxFileData.BeamRestraint.AxialRestraintsInfo = new LorvaraCbxBeamRestraintInfo[noofAxialRestraints + 1];
            cbxFileData.BeamRestraint.BottomRestraintsInfo = new LorvaraCbxBeamRestraintInfo[noofBottomRestraints + 1];
            cbxFileData.BeamRestraint.TopRestraintsInfo = new LorvaraCbxBeamRestraintInfo[noOftopRestraints + 1];

            if (!cellbeam)
            {
                // Only the FENVAVIA layout stores default spacings here. Cellbeam files carry them
                // later in the optional trailing blocks.
                var_data = GetData(re.ReadLine(), 3);
                cbxFileData.BeamRestraint.TopDefaultSpacing = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.BeamRestraint.BottomDefaultSpacing = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
                cbxFileData.BeamRestraint.AxialDefaultSpacing = Convert.ToSingle(var_data[2], CultureInfo.InvariantCulture);
            }

            var_data = GetData(re.ReadLine(), 1);
            // Each restraint array has one slot more than the file's count. The extra last slot
            // only receives an effective length factor, read before any per-restraint line. The
            // order is fixed: three end factors (top, bottom, axial), then the top, bottom and
            // axial restraint lines.
            cbxFileData.BeamRestraint.TopRestraintsInfo[noOftopRestraints].EffectiveLengthFactor = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 1);
            cbxFileData.BeamRestraint.BottomRestraintsInfo[noofBottomRestraints].EffectiveLengthFactor = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);

            var_data = GetData(re.ReadLine(), 1);
            cbxFileData.BeamRestraint.AxialRestraintsInfo[noofAxialRestraints].EffectiveLengthFactor = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);

            for (int i = 0; i < noOftopRestraints; i++)
            {
                // Each restraint line gives the distance from the left-hand side and then the
                // effective length factor.
                var_data = GetData(re.ReadLine(), 2);
                cbxFileData.BeamRestraint.TopRestraintsInfo[i].DistanceFromLHS = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.BeamRestraint.TopRestraintsInfo[i].EffectiveLengthFactor = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            }
            for (int i = 0; i < noofBottomRestraints; i++)
            {
                var_data = GetData(re.ReadLine(), 2);
                cbxFileData.BeamRestraint.BottomRestraintsInfo[i].DistanceFromLHS = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.BeamRestraint.BottomRestraintsInfo[i].EffectiveLengthFactor = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            }
            for (int i = 0; i < noofAxialRestraints; i++)
            {
                var_data = GetData(re.ReadLine(), 2);
                cbxFileData.BeamRestraint.AxialRestraintsInfo[i].DistanceFromLHS = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.BeamRestraint.AxialRestraintsInfo[i].EffectiveLengthFactor = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            }

        }
        /// <summary>
        /// Reads the design type and code line, the cost line for cellbeam files only, and the
        /// support line.
        /// </summary>
        static void ReadAnalysisOption(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Reading analysis options data";
            string[] var_data = GetData(re.ReadLine(), 2);
            cbxFileData.DesignType = (LorvaraCbxDesignType)Convert.ToInt16(var_data[0]);
            // This overwrites the design code set in ReadJobData; the later value is the one kept.
            cbxFileData.DesignCode = (LorvaraCbxDesignCodeType)Convert.ToInt16(var_data[1]);

            if (cellbeam)
            {
                // Only cellbeam files carry Cost and CostP, so FENVAVIA files leave both values as
                // the new data object holds them.
                var_data = GetData(re.ReadLine(), 2);
                cbxFileData.Cost = Convert.ToSingle(var_data[0], CultureInfo.InvariantCulture);
                cbxFileData.CostP = Convert.ToSingle(var_data[1], CultureInfo.InvariantCulture);
            }
            else
            {
                // FENVAVIA designs are always stored as non-composite, whatever design type the file
                // holds.
                cbxFileData.DesignType = LorvaraCbxDesignType.NONCOMPOSITE;
            }

            var_data = GetData(re.ReadLine(), 3);
            cbxFileData.SupportType = (LorvaraCbxSupportType)Convert.ToInt16(var_data[0]);
            cbxFileData.Propped = var_data[1] == "#TRUE#" ? true : false;
            // The deck propped flag is stored as "-1" for true, unlike the "#TRUE#" marker used
            // elsewhere.
            cbxFileData.SteelDeck_Propped = var_data[2] == "-1" ? true : false;
        }




        /// <summary>
        /// Called in both layouts: as a fixed line in FENVAVIA files and as the last optional block
        /// in cellbeam files. It sets no stage message, so its failures are reported under the
        /// stage set before it.
        /// </summary>
        static void ReadBuildingType(StreamReader re, LorvaraCellBeamCbxFileData cbxFileData)
        {
            // GetData has already trimmed the field and removed its quotes, so a quoted Office
            // with spaces around it still matches.
            string[] var_data = GetData(re.ReadLine(), 1);

            // Matching is exact and case-sensitive; any unrecognised text becomes Other.
            if (var_data[0] == "Office")
                cbxFileData.buildingtype = LorvaraCbxBuildingType.Office;

            else if (var_data[0] == "Storage")
                cbxFileData.buildingtype = LorvaraCbxBuildingType.Storage;

            else if (var_data[0] == "Car Park")
                cbxFileData.buildingtype = LorvaraCbxBuildingType.CarPark;

            else if (var_data[0] == "Residential")
                cbxFileData.buildingtype = LorvaraCbxBuildingType.Residential;

            else if (var_data[0] == "Education")
                cbxFileData.buildingtype = LorvaraCbxBuildingType.Education;

            else if (var_data[0] == "No Fire Design")
                cbxFileData.buildingtype = LorvaraCbxBuildingType.NoFireDesign;

            else
                cbxFileData.buildingtype = LorvaraCbxBuildingType.Other;



        }
        
    }
}
