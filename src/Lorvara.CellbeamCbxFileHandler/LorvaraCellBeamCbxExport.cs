/*
 * Writes one LorvaraCellBeamCbxFileData as a line-based text file in one of two layouts chosen by
 * a flag: the cellbeam layout or the FENVAVIA layout. Each public writer opens the file, resets
 * the shared line counter, writes a quoted version line and then calls the section writers in a
 * fixed order. Each section writer emits comma-separated lines through GetLine, so the order of
 * calls is the order of lines in the file. Most section writers take the layout flag and change
 * only which fields go on a line; several fields that FENVAVIA puts inline are written instead as
 * a trailing block in the cellbeam layout. The section writers that take the message set it on
 * entry, so after a failure the caller holds the label of the stage in progress and gets false
 * rather than an exception.
 */
using System;
using System.IO;
using System.Globalization;

namespace Lorvara.CellbeamCbxFileHandler
{
    internal static class LorvaraCellBeamCbxExport
    {
        /// <summary>
        /// Counts the lines built by GetLine since the last reset at the start of a file write. It
        /// is static, so every call in the process shares one counter.
        /// </summary>
        private static int lineId;
        /// <summary>
        /// Builds one file line by prefixing each argument with a comma and then trimming the ends.
        /// The argument's runtime type picks the encoding: null gives an empty field, an enum gives
        /// its int value, a string is wrapped in double quotes, and a bool becomes #TRUE# or
        /// #FALSE#. For example, (3, "A", true) gives 3,"A",#TRUE#.
        /// </summary>
        private static string GetLine(params object[] list)
        {
            string result = string.Empty;

            for (int i = 0; i < list.Length; i++)
            {
                if (list[i] == null)
                    result += ",";
                else if (list[i].GetType().BaseType == typeof(System.Enum))
                    result += "," + (int)list[i];
                else if (list[i].GetType() == typeof(string))
                    result += ",\"" + list[i] + "\"";
                else if (list[i].GetType() == typeof(bool))
                    result += ",#" + list[i].ToString().ToUpper() + "#";
                else if (list[i].GetType() == typeof(float) && (float)list[i] != 0.0f)
                    result += "," + ((float)list[i]).ToString(".##########################", CultureInfo.InvariantCulture);
                else if (list[i].GetType() == typeof(double) && (double)list[i] != 0.0)
                    result += "," + ((double)list[i]).ToString(".##########################", CultureInfo.InvariantCulture);
                else
                    result += "," + Convert.ToString(list[i], CultureInfo.InvariantCulture);
            }
            // Every field is written with a leading comma, so the first character is the separator
            // of the first field and is removed here.
            if (result[0] == ',')
                result = result.Substring(1);
            // Only one trailing comma is removed. A null last argument therefore vanishes: (1,
            // null) gives ",1," and then "1". WriteLoading relies on this and appends the comma
            // back by hand.
            if (result[result.Length - 1] == ',')
                result = result.Substring(0, result.Length - 1);
            lineId++;
            return result;
        }

        /// <summary>
        /// The flag only chooses between the two layout writers. Both share the section writers
        /// below and report their stage through message.
        /// </summary>
        public static bool WritecbxFile(string filename, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            if (cellbeam)
                return WriteCellbeamFile(filename, cbxFileData, out message);
            else
                return WriteFENVAVIAFile(filename, cbxFileData, out message);
        }

        /// <summary>
        /// On success message ends as the completion text and the result is true. Any exception
        /// gives false, and message keeps the label of the last stage that was started.
        /// </summary>
        public static bool WriteFENVAVIAFile(string filename, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = string.Empty;
            // The outer handlers cover failures that happen before writing starts, such as
            // creating the StreamWriter for the path.
            try
            {
                using (StreamWriter wr = new StreamWriter(filename))
                {
                    try
                    {
                        // The counter is reset here so that it counts only the lines of this file.
                        lineId = 0;
                        message = "Writng version data";
                        // GetLine quotes the version tag, so the first line is the tag in double
                        // quotes.
                        wr.WriteLine(GetLine("!$U0.1.9!$"));

                        // The section calls must keep this order, because each one appends lines
                        // after the previous one. Moving or skipping a call shifts every later
                        // line. The false argument selects the FENVAVIA variant of each section.
                        WriteHeaderData(wr, cbxFileData, out message);
                        WriteJobData(wr, cbxFileData, out message);
                        WriteMainData(wr, cbxFileData, false, out message);
                        WriteDeckData(wr, cbxFileData, false, out message);
                        WritePcUnitData(wr, cbxFileData, out message);
                        WriteSlabData(wr, cbxFileData, false, out message);
                        WriteFloorData(wr, cbxFileData, out message);
                        WriteLoading(wr, cbxFileData, false, out message);
                        WriteCellData(wr, cbxFileData, false, out message);
                        WriteStud(wr, cbxFileData, false, out message);
                        WriteBeamDetails(wr, cbxFileData, false, out message);
                        WriteRestraints(wr, cbxFileData, false, out message);
                        WriteAnalysisOption(wr, cbxFileData, false, out message);
                        
                        // These trailing lines hold the automation settings, the fire settings and
                        // then the building type and the solid flags. They follow the analysis
                        // options and come only in this layout.
                        wr.WriteLine(GetLine(cbxFileData.Automation_Requested));
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_Automation_clearrance));
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_Automation_interfaceConstr, cbxFileData.fenvavia_Automation_studded));
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_Automation_targetDepth, cbxFileData.fenvavia_Automation_targetDepthStyle));
                        wr.WriteLine(GetLine(cbxFileData.Fire_iProtection, cbxFileData.Fire_iFR, cbxFileData.Fire_DeckVoids));

                        WriteBuildingType(wr, cbxFileData);
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_TopTeeSolidFlag));
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_BotTeeSolidFlag));
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_userDefPCweight));
                        wr.WriteLine(GetLine(cbxFileData.fenvavia_plug_type));

                        wr.Close();
                        message = "File has been written successfully";
                    }
                    catch (Exception)
                    {
                        // Returning from inside the using block still disposes the writer, so the
                        // partial file is closed. The stage label stays in message.
                        return false;
                    }
                }
                return true;
            }
            catch (ApplicationException)
            {
                return false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Runs the same section sequence as the FENVAVIA writer with the flag set to true, then
        /// appends a compatibility block and the building type.
        /// </summary>
        public static bool WriteCellbeamFile(string filename, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = string.Empty;
            try
            {
                using (StreamWriter wr = new StreamWriter(filename))
                {
                    try
                    {
                        lineId = 0;
                        message = "Writng version data";
                        wr.WriteLine(GetLine("!$6.0!$"));

                        WriteHeaderData(wr, cbxFileData, out message);
                        WriteJobData(wr, cbxFileData, out message);
                        WriteMainData(wr, cbxFileData, true, out message);
                        WriteDeckData(wr, cbxFileData, true, out message);
                        WritePcUnitData(wr, cbxFileData, out message);
                        WriteSlabData(wr, cbxFileData, true, out message);
                        WriteFloorData(wr, cbxFileData, out message);
                        WriteLoading(wr, cbxFileData, true, out message);
                        WriteCellData(wr, cbxFileData, true, out message);
                        WriteStud(wr, cbxFileData, true, out message);
                        WriteBeamDetails(wr, cbxFileData, true, out message);
                        WriteRestraints(wr, cbxFileData, true, out message);
                        WriteAnalysisOption(wr, cbxFileData, true, out message);

                        // This block carries the values that the FENVAVIA layout writes inline:
                        // Value2 of distributed loads, the snow end forces, deck continuity,
                        // trough stiffeners, default restraint spacings and StudArrangement_fu.
                        // Their order here is fixed by the layout and differs from the FENVAVIA
                        // order.
                        message = "Writing compatibility data";
                        // Writes one line per distributed load, in the same list order as the
                        // numbered load lines. Point loads and other load types add no line here.
                        for (int i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
                            if (cbxFileData.BeamLoad_Loads[i] is LorvaraCbxDistributedLoad)
                                wr.WriteLine(GetLine(((LorvaraCbxDistributedLoad)cbxFileData.BeamLoad_Loads[i]).Value2));
                        wr.WriteLine(GetLine(cbxFileData.BeamLength));
                        wr.WriteLine(GetLine(cbxFileData.ThetaT, cbxFileData.ThetaB));
                        wr.WriteLine(GetLine(cbxFileData.BeamLoad_Axial_Snow));
                        wr.WriteLine(GetLine(cbxFileData.BeamLoad_LeftEndMoment_Snow));
                        wr.WriteLine(GetLine(cbxFileData.BeamLoad_RightEndMoment_Snow));
                        wr.WriteLine(GetLine(cbxFileData.SteelDeck_Continuous));
                        // The top default spacing is separated from the bottom and axial spacings
                        // by the trough stiffener line. The FENVAVIA layout writes all three
                        // spacings together in WriteRestraints.
                        wr.WriteLine(GetLine(cbxFileData.BeamRestraint.TopDefaultSpacing));
                        wr.WriteLine(GetLine(cbxFileData.SteelDeck_TroughStiffNo,
                            cbxFileData.SteelDeck_DistBetweenTroughStiffCenter,
                            cbxFileData.SteelDeck_TroughStiffWidth));
                        wr.WriteLine(GetLine(cbxFileData.BeamRestraint.BottomDefaultSpacing));
                        wr.WriteLine(GetLine(cbxFileData.BeamRestraint.AxialDefaultSpacing));
                        wr.WriteLine(GetLine(cbxFileData.Automation_Requested));
                        wr.WriteLine(GetLine(cbxFileData.cbx_Automation_dmin, cbxFileData.cbx_Automation_dmax));
                        wr.WriteLine(GetLine(cbxFileData.cbx_Automation_hmin,
                            cbxFileData.cbx_Automation_hmax));
                        wr.WriteLine(GetLine(cbxFileData.cbx_Automation_sOmin,
                            cbxFileData.cbx_Automation_sOmax));
                        wr.WriteLine(GetLine(cbxFileData.Analysed,
                            cbxFileData.FAIL));
                        wr.WriteLine(GetLine(cbxFileData.Fire_iProtection, cbxFileData.Fire_iFR, cbxFileData.Fire_DeckVoids));
                        wr.WriteLine(GetLine(cbxFileData.StudArrangement_fu));

                        // WriteBuildingType does not set message, so a failure here still reports
                        // the compatibility stage.
                        WriteBuildingType(wr, cbxFileData);
                        wr.Close();
                        message = "File has been written successfully";
                    }
                    catch (Exception)
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (ApplicationException)
            {
                return false;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Writes three single-field lines: the GUID, the data source and the log file name.
        /// </summary>
        private static void WriteHeaderData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = "Writng header data";
            wr.WriteLine(GetLine(cbxFileData.GUID));
            wr.WriteLine(GetLine(cbxFileData.cbxDataSource));
            wr.WriteLine(GetLine(cbxFileData.logFileName));
        }

        /// <summary>
        /// Writes two text lines of people and project details, then the revision and design code.
        /// </summary>
        private static void WriteJobData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = "Writng job details";
            wr.WriteLine(GetLine(cbxFileData.GeneralInfo_CompanyName, cbxFileData.GeneralInfo_ClientName));
            wr.WriteLine(GetLine(cbxFileData.ProjectReference, cbxFileData.BeamReference, cbxFileData.JobNo, cbxFileData.Engineer));
            wr.WriteLine(GetLine(cbxFileData.revision, cbxFileData.DesignCode));
        }

        /// <summary>
        /// BeamGeometry goes on the first line only in the cellbeam layout. WriteBeamDetails writes
        /// it again for both layouts.
        /// </summary>
        private static void WriteMainData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng main data";
            if (cellbeam)
                wr.WriteLine(GetLine(cbxFileData.ConstructionType, cbxFileData.BeamLocation, cbxFileData.BeamGeometry));
            else
                wr.WriteLine(GetLine(cbxFileData.ConstructionType, cbxFileData.BeamLocation));
            wr.WriteLine(GetLine(cbxFileData.BeamSpan, cbxFileData.FloorSide1, cbxFileData.FloorSide2));
            wr.WriteLine(GetLine(cbxFileData.CurvedOuterRadius, cbxFileData.Offset));

        }

        /// <summary>
        /// Both layouts share the first two deck lines. The third line has three fields in the
        /// cellbeam layout. The FENVAVIA layout adds the continuity flag to it and follows it with
        /// the trough stiffener line, which the cellbeam layout writes in its compatibility block.
        /// </summary>
        private static void WriteDeckData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng deck profile details";

            wr.WriteLine(GetLine(cbxFileData.SteelDeck_Country,
                cbxFileData.SteelDeck_DeckType,
                cbxFileData.SteelDeck_Id,
                cbxFileData.SteelDeck_Name));

            wr.WriteLine(GetLine(cbxFileData.SteelDeck_Depth1,
                cbxFileData.SteelDeck_Depth2,
                cbxFileData.SteelDeck_SheetThickness,
                cbxFileData.SteelDeck_Weight,
                cbxFileData.SteelDeck_py));

            if (cellbeam)
            {
                wr.WriteLine(GetLine(cbxFileData.SteelDeck_TroughSpacing,
                    cbxFileData.SteelDeck_CrestWidth,
                    cbxFileData.SteelDeck_TroughWidth));
            }
            else
            {
                wr.WriteLine(GetLine(cbxFileData.SteelDeck_TroughSpacing,
                    cbxFileData.SteelDeck_CrestWidth,
                    cbxFileData.SteelDeck_TroughWidth,
                    cbxFileData.SteelDeck_Continuous));
                wr.WriteLine(GetLine(cbxFileData.SteelDeck_TroughStiffNo,
                    cbxFileData.SteelDeck_DistBetweenTroughStiffCenter,
                    cbxFileData.SteelDeck_TroughStiffWidth));
            }
        }

        /// <summary>
        /// Writes three lines of precast unit data and is the same in both layouts.
        /// </summary>
        private static void WritePcUnitData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = "Writng pc unit details";

            wr.WriteLine(GetLine(cbxFileData.PCUnit_PCUintType,
                cbxFileData.PCUnit_Width,
                cbxFileData.PCUnit_Gap,
                cbxFileData.PCUnit_Name));

            wr.WriteLine(GetLine(cbxFileData.PCUnit_Depth,
                cbxFileData.PCUnit_Weight));

            wr.WriteLine(GetLine(cbxFileData.PCUnit_Thickness,
                cbxFileData.PCUnit_BarArea,
                cbxFileData.PCUnit_pyBar));
        }

        /// <summary>
        /// Writes the floor type, the concrete properties and the mesh data for both layouts. Slab
        /// openings are written only in the cellbeam layout.
        /// </summary>
        private static void WriteSlabData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng slab data";
            wr.WriteLine(GetLine(cbxFileData.FloorType));

            wr.WriteLine(GetLine(cbxFileData.ConcreteSlab_ConcreteType,
                cbxFileData.ConcreteSlab_CubeStrength,
                cbxFileData.ConcreteSlab_CylinderStrength,
                cbxFileData.ConcreteSlab_Depth));

            wr.WriteLine(GetLine(cbxFileData.ConcreteSlab_ConcreteWetDensity,
                cbxFileData.ConcreteSlab_ConcreteDryDensity,
                cbxFileData.ConcreteSlab_AlphaS,
                cbxFileData.ConcreteSlab_AlphaL));

            wr.WriteLine(GetLine(cbxFileData.ConcreteSlab_MeshType,
                cbxFileData.ConcreteSlab_Meshpy,
                cbxFileData.ConcreteSlab_MeshArea));

            if (cellbeam)
            {
                message = "Writng slab openings data";
                // A count line comes before the openings; each opening then takes exactly three
                // lines. Two openings give 1 + 2 × 3 = 7 lines.
                wr.WriteLine(GetLine(cbxFileData.SlabOpenings.Count));

                for (int i = 0; i < cbxFileData.SlabOpenings.Count; i++)
                {
                    LorvaraCbxSlabOpening slabopening = cbxFileData.SlabOpenings[i];
                    wr.WriteLine(GetLine(slabopening.No,
                        slabopening.Side));

                    wr.WriteLine(GetLine(slabopening.Length,
                        slabopening.Width));

                    wr.WriteLine(GetLine(slabopening.X,
                        slabopening.Y));
                }
            }
        }

        /// <summary>
        /// Writes the two floor-side values and a count line, then one line per transverse beam
        /// giving its mass, its position and its side as quoted text.
        /// </summary>
        private static void WriteFloorData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, out string message)
        {
            message = "Writng floor plan data";
            wr.WriteLine(GetLine(cbxFileData.DPside1, cbxFileData.DPside2));
            wr.WriteLine(GetLine(cbxFileData.Transversebeams.Count));
            for (int i = 0; i < cbxFileData.Transversebeams.Count; i++)
            {
                // The side is written as text, not as the enum's int. A value other than ONE, TWO
                // or BOTH leaves the empty string, which GetLine writes as "".
                string side = "";
                LorvaraCbxTransverseBeam beam = cbxFileData.Transversebeams[i];
                if (beam.Side == LorvaraCbxSides.ONE)
                    side = "1";
                if (beam.Side == LorvaraCbxSides.TWO)
                    side = "2";
                if (beam.Side == LorvaraCbxSides.BOTH)
                    side = "1&2";
                wr.WriteLine(GetLine(beam.Mass, beam.X, side));
            }
        }

        /// <summary>
        /// Writes the floor loads, the limits, seven partial safety factor rows, the additional
        /// point and distributed loads, and the end forces. In the cellbeam layout the snow end
        /// forces and the distributed Value2 go to the compatibility block instead.
        /// </summary>
        private static void WriteLoading(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng loading data";
            wr.WriteLine(GetLine(cbxFileData.BeamLoad_FloorLoads_Imposedoccupancy,
                cbxFileData.BeamLoad_FloorLoads_ImposedPartitions,
                cbxFileData.BeamLoad_FloorLoads_ImposedLoadReduction,
                cbxFileData.BeamLoad_FloorLoads_ImposedConstruction));

            wr.WriteLine(GetLine(cbxFileData.BeamLoad_FloorLoads_WindUp,
                cbxFileData.BeamLoad_FloorLoads_WindDown));

            wr.WriteLine(GetLine(cbxFileData.BeamLoad_FloorLoads_Snow,
                cbxFileData.BeamLoad_FloorLoads_CeilingServiecesFinishes,
                cbxFileData.BeamLoad_FloorLoads_NonStrcturalScreed));

            wr.WriteLine(GetLine(cbxFileData.BeamLoad_FloorLoads_MinDead,
                cbxFileData.BeamLoad_FloorLoads_ImposedAsPermanentRatio));

            message = "Writng loading limits";
            // The null fourth field is dropped by GetLine's trailing-comma trim, so the comma is
            // appended here to keep an empty fourth field. The line reads "a,b,c," with the last
            // field empty.
            wr.WriteLine(GetLine(cbxFileData.BeamLoad_FloorLoads_NaturalFreqLimit,
                cbxFileData.BeamLoad_FloorLoads_TotalDeflectionLimit,
                cbxFileData.BeamLoad_FloorLoads_ImposedDeflectionLimit,
                null) + ",");

            message = "Writng partial safety factors";
            // Exactly seven combination rows are written, so LoadCombinations must have at least
            // seven entries. With fewer, the indexer throws and the public writer returns false.
            for (int i = 0; i < 7; i++)
            {
                LorvaraCbxLoadCombination limit = cbxFileData.LoadCombinations[i];
                wr.WriteLine(GetLine(limit.SafetyPartialDeadFactor,
                    limit.SafetyPartialLiveFactor,
                    limit.SafetyPartialSuperDead,
                    limit.SafetyPartialSnowFactor,
                    limit.SafetyPartialWindDownFactor,
                    limit.SafetyPartialWindUpFactor));
            }

            message = "Writng additional loads";
            // The counts go on one line before any load line, with point loads first. For example,
            // the loads [point, distributed, point] give "2,1".
            int pcount = 0;
            for (int i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
            {
                if (cbxFileData.BeamLoad_Loads[i] is LorvaraCbxPointLoad)
                    pcount++;
            }

            int dcount = 0;
            for (int i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
            {
                if (cbxFileData.BeamLoad_Loads[i] is LorvaraCbxDistributedLoad)
                    dcount++;
            }

            wr.WriteLine(GetLine(pcount, dcount));

            // Each load kind is numbered from 1 on its own. In the example above the point lines
            // are numbered 1 and 2 and the distributed line is numbered 1. Entries of any other
            // type are neither counted nor written.
            int ptl = 1;
            for (int i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
            {
                LorvaraCbxPointLoad pl = cbxFileData.BeamLoad_Loads[i] as LorvaraCbxPointLoad;
                if (pl != null)
                    wr.WriteLine(GetLine(ptl++, pl.LoadingType, pl.Value, pl.Location));
            }

            ptl = 1;
            for (int i = 0; i < cbxFileData.BeamLoad_Loads.Count; i++)
            {
                LorvaraCbxDistributedLoad dl = cbxFileData.BeamLoad_Loads[i] as LorvaraCbxDistributedLoad;
                if (dl != null)
                {
                    // The FENVAVIA layout adds Value2 as a sixth field. The cellbeam layout writes
                    // Value2 on its own line in the compatibility block.
                    if (cellbeam)
                        wr.WriteLine(GetLine(ptl++, dl.LoadingType, dl.Value1, dl.Location1, dl.Location2));
                    else
                        wr.WriteLine(GetLine(ptl++, dl.LoadingType, dl.Value1, dl.Location1, dl.Location2, dl.Value2));
                }
            }

            message = "Writng end forces and moments";

            // The three end-force rows have five columns in the cellbeam layout. The FENVAVIA rows
            // add the snow value as a sixth column.
            if (cellbeam)
            {
                wr.WriteLine(GetLine(cbxFileData.BeamLoad_Axial_Dead,
                cbxFileData.BeamLoad_Axial_Live,
                cbxFileData.BeamLoad_Axial_SuperDead,
                cbxFileData.BeamLoad_Axial_WindDown,
                cbxFileData.BeamLoad_Axial_WindUp
                ));
                wr.WriteLine(GetLine(cbxFileData.BeamLoad_LeftEndMoment_Dead,
                    cbxFileData.BeamLoad_LeftEndMoment_Live,
                    cbxFileData.BeamLoad_LeftEndMoment_SuperDead,
                    cbxFileData.BeamLoad_LeftEndMoment_WindDown,
                    cbxFileData.BeamLoad_LeftEndMoment_WindUp
                ));
                wr.WriteLine(GetLine(cbxFileData.BeamLoad_RightEndMoment_Dead,
                    cbxFileData.BeamLoad_RightEndMoment_Live,
                    cbxFileData.BeamLoad_RightEndMoment_SuperDead,
                    cbxFileData.BeamLoad_RightEndMoment_WindDown,
                    cbxFileData.BeamLoad_RightEndMoment_WindUp
                ));
            }
            else
            {
                wr.WriteLine(GetLine(cbxFileData.BeamLoad_Axial_Dead,
                    cbxFileData.BeamLoad_Axial_Live,
                    cbxFileData.BeamLoad_Axial_SuperDead,
                    cbxFileData.BeamLoad_Axial_WindDown,
                    cbxFileData.BeamLoad_Axial_WindUp,
                    cbxFileData.BeamLoad_Axial_Snow
                    ));

                wr.WriteLine(GetLine(cbxFileData.BeamLoad_LeftEndMoment_Dead,
                    cbxFileData.BeamLoad_LeftEndMoment_Live,
                    cbxFileData.BeamLoad_LeftEndMoment_SuperDead,
                    cbxFileData.BeamLoad_LeftEndMoment_WindDown,
                    cbxFileData.BeamLoad_LeftEndMoment_WindUp,
                    cbxFileData.BeamLoad_LeftEndMoment_Snow
                    ));


                wr.WriteLine(GetLine(cbxFileData.BeamLoad_RightEndMoment_Dead,
                    cbxFileData.BeamLoad_RightEndMoment_Live,
                    cbxFileData.BeamLoad_RightEndMoment_SuperDead,
                    cbxFileData.BeamLoad_RightEndMoment_WindDown,
                    cbxFileData.BeamLoad_RightEndMoment_WindUp,
                    cbxFileData.BeamLoad_RightEndMoment_Snow
                    ));
            }
        }

        private static void WriteCellData(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng cells data";
            // The cell count is written first. The geometry of the first cell then stands for all
            // cells; with no cells the readers still expect the line, so it is written as zeros.
            wr.WriteLine(GetLine(cbxFileData.Cells.Count));
            if (cbxFileData.Cells.Count > 0)
            {
                wr.WriteLine(GetLine(cbxFileData.Cells[0].Diameter,
                    cbxFileData.Cells[0].Spacing,
                    cbxFileData.Cells[0].DistanceFromLeftCell,
                    cbxFileData.Cells[0].DistanceFromRightCell));
            }
            else
                wr.WriteLine(GetLine(0, 0, 0, 0));

            // The welded tee stiffener and ring stiffener lines are written once per beam, between
            // the shared cell geometry and the per-cell lines.
            wr.WriteLine(GetLine(cbxFileData.WeldedTeeStiff.RolledBeamType,
                cbxFileData.WeldedTeeStiff.indexSec,
                cbxFileData.WeldedTeeStiff.Grade,
                cbxFileData.WeldedTeeStiff.py));

            wr.WriteLine(GetLine(cbxFileData.WeldedTeeStiff.h,
                cbxFileData.WeldedTeeStiff.bf,
                cbxFileData.WeldedTeeStiff.tf,
                cbxFileData.WeldedTeeStiff.tw,
                cbxFileData.WeldedTeeStiff.rr));

            wr.WriteLine(GetLine(cbxFileData.RingStiff.Width,
                cbxFileData.RingStiff.Thickness,
                cbxFileData.RingStiff.Grade,
                cbxFileData.RingStiff.py));

            // Each cell is written in its own block. In the cellbeam layout a block has five
            // lines: position, stiffener type, top plate, bottom plate and infill. In the FENVAVIA
            // layout it has two lines: position and infill.
            for (int i = 0; i < cbxFileData.Cells.Count; i++)
            {
                LorvaraCbxCellOpening cell = cbxFileData.Cells[i];
                // The cellbeam position line starts with a constant 0 field before the opening
                // type and the distance.
                if (cellbeam)
                    wr.WriteLine(GetLine(0, cell.OpeningType, cell.DistanceFromLeftSupport));
                else
                    wr.WriteLine(GetLine(cell.OpeningType, cell.DistanceFromLeftSupport));

                #region cellbeam
                if (cellbeam)
                {
                    // The stiffener type is written as an int followed by a flag that is false
                    // only for type 0. For example, type 2 gives 2,#TRUE#.
                    if ((int)cell.stif_Type == 0)
                        wr.WriteLine(GetLine((int)cell.stif_Type, false));
                    else
                        wr.WriteLine(GetLine((int)cell.stif_Type, true));
                    wr.WriteLine(GetLine(
                        cell.HorizPlateStiff.stifT,
                        cell.HorizPlateStiff.NoST,
                        cell.HorizPlateStiff.swt,
                        cell.HorizPlateStiff.stt,
                        cell.HorizPlateStiff.sot));
                    wr.WriteLine(GetLine(
                        cell.HorizPlateStiff.stifB,
                        cell.HorizPlateStiff.NoSB,
                        cell.HorizPlateStiff.swb,
                        cell.HorizPlateStiff.stb,
                        cell.HorizPlateStiff.sob));
                }
                #endregion

                // The infill stiffener line ends each cell's block in both layouts.
                wr.WriteLine(GetLine(
                    cell.InfilStiff.infil_Type,
                    cell.InfilStiff.t));
            }
        }

        /// <summary>
        /// The FENVAVIA stud line adds StudArrangement_fu. The cellbeam layout writes that value at
        /// the end of the compatibility block.
        /// </summary>
        private static void WriteStud(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng studs data";
            if (cellbeam)
                wr.WriteLine(GetLine(cbxFileData.StudArrangement_stud_Type,
                cbxFileData.StudArrangement_name,
                cbxFileData.StudArrangement_dia,
                cbxFileData.StudArrangement_h,
                cbxFileData.StudArrangement_cost,
                cbxFileData.numZones
                ));
            else
                wr.WriteLine(GetLine(cbxFileData.StudArrangement_stud_Type,
                    cbxFileData.StudArrangement_name,
                    cbxFileData.StudArrangement_dia,
                    cbxFileData.StudArrangement_h,
                    cbxFileData.StudArrangement_cost,
                    cbxFileData.numZones,
                    cbxFileData.StudArrangement_fu));
            // numZones is written on the header line and also sets the number of zone lines. The
            // four zone arrays must each hold at least numZones elements; otherwise the indexer
            // throws and the writer returns false.
            for (int i = 0; i < cbxFileData.numZones; i++)
                wr.WriteLine(GetLine(
                    cbxFileData.StudArrangement_s[i],
                    cbxFileData.StudArrangement_zlen[i],
                    cbxFileData.StudArrangement_x2[i],
                    cbxFileData.StudArrangement_NoPT[i]));
        }

        private static void WriteBeamDetails(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng beam data";
            wr.WriteLine(GetLine(
                cbxFileData.BeamGeometry,
                cbxFileData.BeamType,
                cbxFileData.BeamTopTeeSection_Grade_Name,
                cbxFileData.BeamBotTeeSection_Grade_Name,
                cbxFileData.BeamTopTeeSection_py,
                cbxFileData.BeamBotTeeSection_py
                ));

            // The infill stiffener grade is written twice on the same line.
            wr.WriteLine(GetLine(cbxFileData.InfilStiff.grade, cbxFileData.InfilStiff.grade));

            // The rolled beam type is turned into its text before GetLine sees it. It is therefore
            // written as a quoted string padded with trailing spaces to at least four characters,
            // not as a number.
            wr.WriteLine(GetLine(
                cbxFileData.BeamTopTeeSection_CrossSection_RolledBeamType.ToString().PadRight(4),
                cbxFileData.BeamTopTeeSection_CrossSection_size,
                cbxFileData.BeamTopTeeSection_CrossSection_index
                ));

            wr.WriteLine(GetLine(
                cbxFileData.BeamBotTeeSection_CrossSection_RolledBeamType.ToString().PadRight(4),
                cbxFileData.BeamBotTeeSection_CrossSection_size,
                cbxFileData.BeamBotTeeSection_CrossSection_index
                ));

            wr.WriteLine(GetLine(
                cbxFileData.OverallDepthLeftEnd,
                cbxFileData.OverallDepthRightEnd,
                cbxFileData.TopTeeParentSectionDepth,
                cbxFileData.BotTeeParentSectionDepth));

            // In the cellbeam layout each tee's depth and dimension line ends with its grade name.
            // Otherwise the two layouts write the same fields.
            if (cellbeam)
            {
                wr.WriteLine(GetLine(
                    cbxFileData.OverallTopTeeLeftEndDepth,
                    cbxFileData.OverallTopTeeRightEndDepth,
                    cbxFileData.BeamTopTeeSection_CrossSection_bf,
                    cbxFileData.BeamTopTeeSection_CrossSection_tf,
                    cbxFileData.BeamTopTeeSection_CrossSection_tw,
                    cbxFileData.BeamTopTeeSection_CrossSection_rr,
                    cbxFileData.BeamTopTeeSection_Grade_Name
                    ));
                #region cellbeam
                wr.WriteLine(GetLine(
                    cbxFileData.OverallBotTeeLeftEndDepth,
                    cbxFileData.OverallBotTeeRightEndDepth,
                    cbxFileData.BeamBotTeeSection_CrossSection_bf,
                    cbxFileData.BeamBotTeeSection_CrossSection_tf,
                    cbxFileData.BeamBotTeeSection_CrossSection_tw,
                    cbxFileData.BeamBotTeeSection_CrossSection_rr,
                    cbxFileData.BeamBotTeeSection_Grade_Name
                    ));
                #endregion cellbeam
            }
            else
            {
                wr.WriteLine(GetLine(
                    cbxFileData.OverallTopTeeLeftEndDepth,
                    cbxFileData.OverallTopTeeRightEndDepth,
                    cbxFileData.BeamTopTeeSection_CrossSection_bf,
                    cbxFileData.BeamTopTeeSection_CrossSection_tf,
                    cbxFileData.BeamTopTeeSection_CrossSection_tw,
                    cbxFileData.BeamTopTeeSection_CrossSection_rr
                    ));
                #region cellbeam
                wr.WriteLine(GetLine(
                    cbxFileData.OverallBotTeeLeftEndDepth,
                    cbxFileData.OverallBotTeeRightEndDepth,
                    cbxFileData.BeamBotTeeSection_CrossSection_bf,
                    cbxFileData.BeamBotTeeSection_CrossSection_tf,
                    cbxFileData.BeamBotTeeSection_CrossSection_tw,
                    cbxFileData.BeamBotTeeSection_CrossSection_rr
                    ));
                #endregion cellbeam
            }
        }

        /// <summary>
        /// Writes the three restraint types, the counts, the effective length factors of the final
        /// segments and then one line per intermediate restraint.
        /// </summary>
        private static void WriteRestraints(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng restaint data";
            wr.WriteLine(GetLine(cbxFileData.BeamRestraint.TopRestraintType,
                cbxFileData.BeamRestraint.BottomRestraintType,
                cbxFileData.BeamRestraint.AxialRestraintType));

            // Each restraint array holds its intermediate restraints followed by one final entry,
            // so the count written is the length minus one. A length of 3 gives count 2. An empty
            // array gives -1 and makes the indexing below throw.
            int topRestCount = cbxFileData.BeamRestraint.TopRestraintsInfo.Length - 1;
            int bottomrestCount = cbxFileData.BeamRestraint.BottomRestraintsInfo.Length - 1;
            int axialrestCount = cbxFileData.BeamRestraint.AxialRestraintsInfo.Length - 1;

            wr.WriteLine(GetLine(topRestCount, bottomrestCount, axialrestCount));

            // Only the FENVAVIA layout writes the default spacings here. The cellbeam layout
            // writes them in its compatibility block.
            if (!cellbeam)
                wr.WriteLine(GetLine(cbxFileData.BeamRestraint.TopDefaultSpacing,
                    cbxFileData.BeamRestraint.BottomDefaultSpacing,
                    cbxFileData.BeamRestraint.AxialDefaultSpacing));

            // The last entry of each array contributes only its effective length factor, on its
            // own line. Its position is not written.
            wr.WriteLine(GetLine(cbxFileData.BeamRestraint.TopRestraintsInfo[topRestCount].EffectiveLengthFactor));
            wr.WriteLine(GetLine(cbxFileData.BeamRestraint.BottomRestraintsInfo[bottomrestCount].EffectiveLengthFactor));
            wr.WriteLine(GetLine(cbxFileData.BeamRestraint.AxialRestraintsInfo[axialrestCount].EffectiveLengthFactor));

            // Entries 0 to count-1 are written as position and factor pairs: all top entries
            // first, then all bottom entries, then all axial entries.
            for (int i = 0; i < topRestCount; i++)
                wr.WriteLine(GetLine(
                    cbxFileData.BeamRestraint.TopRestraintsInfo[i].DistanceFromLHS,
                    cbxFileData.BeamRestraint.TopRestraintsInfo[i].EffectiveLengthFactor));

            for (int i = 0; i < bottomrestCount; i++)
                wr.WriteLine(GetLine(
                    cbxFileData.BeamRestraint.BottomRestraintsInfo[i].DistanceFromLHS,
                    cbxFileData.BeamRestraint.BottomRestraintsInfo[i].EffectiveLengthFactor));

            for (int i = 0; i < axialrestCount; i++)
                wr.WriteLine(GetLine(
                    cbxFileData.BeamRestraint.AxialRestraintsInfo[i].DistanceFromLHS,
                    cbxFileData.BeamRestraint.AxialRestraintsInfo[i].EffectiveLengthFactor));
        }

        private static void WriteAnalysisOption(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData, bool cellbeam, out string message)
        {
            message = "Writng analysis option data";
            wr.WriteLine(GetLine(cbxFileData.DesignType, cbxFileData.DesignCode));

            // The cost line is present only in the cellbeam layout.
            if (cellbeam)
                wr.WriteLine(GetLine(cbxFileData.Cost, cbxFileData.CostP));

            // The deck propping flag is written as the integer -1 when true and 0 otherwise, not
            // as GetLine's #TRUE#/#FALSE# token.
            wr.WriteLine(GetLine(cbxFileData.SupportType,
                    cbxFileData.Propped,
                    cbxFileData.SteelDeck_Propped == true ? -1 : 0));
        }

        /// <summary>
        /// Maps the building type to display text and writes it as one quoted field. A value
        /// outside the listed cases leaves the empty string, which is written as "".
        /// </summary>
        private static void WriteBuildingType(StreamWriter wr, LorvaraCellBeamCbxFileData cbxFileData)
        {
            string bt = "";
            if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Office)
                bt = "Office";
            else if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Storage)
                bt = "Storage";
            else if (cbxFileData.buildingtype == LorvaraCbxBuildingType.CarPark)
                bt = "Car Park";
            else if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Residential)
                bt = "Residential";
            else if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Education)
                bt = "Education";
            else if (cbxFileData.buildingtype == LorvaraCbxBuildingType.NoFireDesign)
                bt = "No Fire Design";
            else if (cbxFileData.buildingtype == LorvaraCbxBuildingType.Other)
                bt = "Other";
            wr.WriteLine(GetLine(bt));
        }

    }
}
