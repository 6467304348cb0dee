''' <summary>
''' Builds one RTF document as a string from the analysis results in an FVSMain object, a
''' ProjectDetails record and a floor plan RTF fragment supplied by the caller. GenerateReport
''' copies its arguments into module fields, writes the header, logos, project block, floor plan and
''' pass lists, and then calls the Append routines for either a summary or a full report. Every
''' Append routine adds to the same string, passed ByRef. Paging runs on the shared LineNo and
''' PageNo counters: the routines call CheckNewPage before each counted line, and once a page passes
''' 48 lines it inserts the caller's break marker and a new header. Because all of this state lives
''' in module fields, GenerateReport must set it before any other routine runs.
''' </summary>
Module RTFReportGenerator
    ''' <summary>
    ''' Page-break text from the caller. It is appended verbatim before each page header after the
    ''' first page.
    ''' </summary>
    Private strNewPageMarker As String
    ''' <summary>
    ''' Analysis object read by every Append routine. GenerateReport sets it from its FVSP argument.
    ''' </summary>
    Private FVS As FVSMain
    'File name and path in report
    Private FileNameInReport As String
    ''' <summary>
    ''' Number of lines counted on the current page. CheckNewPage increments it and starts a new
    ''' page once it passes 48.
    ''' </summary>
    Private LineNo As Integer
    ''' <summary>
    ''' Current page number. It is set to 2 after the floor plan page break and incremented by
    ''' CheckNewPage at each later break.
    ''' </summary>
    Private PageNo As Integer
    ''' <summary>
    ''' CheckNewPage sets this True when its last call started a new page and False otherwise.
    ''' </summary>
    Private LastWasPageHeaderFlag As Boolean
    ''' <summary>
    ''' Copy of ReportType, so AppendVibrationAnalysisData can tell the summary report (0) from the
    ''' full report without taking an argument.
    ''' </summary>
    Private TypeOfReport As Integer
    ''' <summary>
    ''' Returns the complete RTF document. ReportType 0 gives the summary report, and any other
    ''' value gives the full report with data for every bay. FloorPlanRtf is inserted unchanged, so
    ''' it must already be RTF content that is valid inside the document group. FileName appears in
    ''' every page header after it is shortened to 433 pixels and escaped.
    ''' </summary>
    Public Function GenerateReport(ReportType As Integer, FVSP As FVSMain, Project As ProjectDetails,
                                        ByVal FloorPlanRtf As String, ByVal NewPageMarker As String, ByVal FileName As String) As String
        Dim NumberOfCategories As Long
        Dim FileInDoc As String
        Dim CatFont = New Font("Times New Roman", 11, FontStyle.Italic)
        Dim k As Integer
        Dim res As String
        ' These fields must be set before the first header is written, because AppendPageHeader
        ' reads FileNameInReport and CheckNewPage reads strNewPageMarker.
        TypeOfReport = ReportType
        FileNameInReport = ""
        strNewPageMarker = NewPageMarker
        FVS = FVSP
        'If the file path is too long, reduce it and add "..." to the begining
        If TextRenderer.MeasureText(FileName, CatFont).Width > 433 Then
            ' InStrRev finds the last backslash. When there is none, k is 0 and the full name is
            ' kept for the trimming below.
            k = InStrRev(FileName, "\", , CompareMethod.Text)
            If k > 0 Then
                FileName = Mid(FileName, k + 1)
            End If
            If TextRenderer.MeasureText(FileName, CatFont).Width > 433 Then
                ' One character is cut before the loop, so res carries the ellipsis even when a
                ' single cut is enough. If every character is removed, the loop exits with res
                ' equal to "..." alone.
                FileName = Mid(FileName, 1, FileName.Length - 1)
                res = FileName + "..."
                Do While TextRenderer.MeasureText(res, CatFont).Width > 433
                    FileName = Mid(FileName, 1, FileName.Length - 1)
                    res = FileName + "..."
                    If FileName = "" Then Exit Do
                Loop
                FileName = res
            End If
        End If
        ' The font is only needed for the measurements above, so it is released here.
        CatFont.Dispose()
        ' Backslashes and braces are escaped because RTF reads a single backslash as the start of a
        ' control word and a brace as a group. This happens after truncation so that the measured
        ' width is the width of the displayed text.
        FileNameInReport = EscapeRtf(FileName)

        ' Opens the document group with a font table in which f0 is the body font and f1 is a
        ' symbol font. The matching closing brace is added at the end of this function, so every
        ' later fragment sits inside this one group.
        FileInDoc = "{\rtf1\ansi\ansicpg1252\deff0\deflang1049{\fonttbl{\f0\froman\fprq2\fcharset0 Times New Roman;}{\f1\froman\fprq2\fcharset2 Symbol;}}" &
                    "{\*\generator Msftedit 5.41.15.1507;}\viewkind4\uc1"

        'Inert page heading and logos
        Call AppendPageHeader(FileInDoc, 1)
        ' The return value is not checked. If the logo file is missing, the report is built
        ' without logos.
        Call AppendLogos(FileInDoc)

        'Project Details
        AppendProjectDetails(Project, FileInDoc)
        ' The heading reflects the same ReportType test that later chooses which sections follow.
        If ReportType = 0 Then
            FileInDoc = FileInDoc & "\pard\nowidctlpar\tx3692\tx3834\b\tab\ul Summary Output\par" & vbCrLf
        Else
            FileInDoc = FileInDoc & "\pard\nowidctlpar\tx3692\tx3834\b\tab\ul Full Output\par" & vbCrLf
        End If

        ' AppendFloorPlan also writes the page break and the page 2 header, so everything after
        ' this call lands on page 2.
        AppendFloorPlan(FloorPlanRtf, FileInDoc)
        FileInDoc = FileInDoc & "\par" & vbCrLf

        'Results
        FileInDoc = FileInDoc & "\ul\b Response Result\par" & vbCrLf
        ' Rounded to two decimals, so 3.456 is shown as 3.46.
        FileInDoc = FileInDoc & "\pard\nowidctlpar\qj\ulnone\b0 Critical response factor: " & Convert.ToString(Math.Round(FVS.FVSResponseFactor, 2)) & "\par" & vbCrLf
        FileInDoc = FileInDoc & "\pard\nowidctlpar\par" & vbCrLf

        ' NumberOfCategories counts how many categories were listed, so "None" is written when no
        ' limit is passed.
        NumberOfCategories = 0
        ' Each threshold below is tested on its own, and a category is listed when the response
        ' factor is strictly below its limit. A factor of 3.5 passes Office (4) and Workshops (8)
        ' and writes four lines. A factor of 8 or more lists nothing and so writes "None".
        FileInDoc = FileInDoc & "BS6472 multiplying factors passed:\par" & vbCrLf
        ' Line counting on page 2 starts here at 15. These list lines do not call CheckNewPage, so
        ' each branch adds its own line count by hand.
        LineNo = 15 : PageNo = 2
        If FVS.FVSResponseFactor < 1 Then
            FileInDoc = FileInDoc & "Critical areas \endash  Day (1)\par" & vbCrLf
            FileInDoc = FileInDoc & "Critical areas \endash  Night (1)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 2
            LineNo = LineNo + 2
        End If
        If FVS.FVSResponseFactor < 2 Then
            FileInDoc = FileInDoc & "Residential \endash  Day (2)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 1
            LineNo = LineNo + 1
        End If

        If FVS.FVSResponseFactor < 1.4 Then
            FileInDoc = FileInDoc & "Residential \endash  Night (1.4)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 1
            LineNo = LineNo + 1
        End If
        If FVS.FVSResponseFactor < 4 Then
            FileInDoc = FileInDoc & "Office \endash  Day (4)\par" & vbCrLf
            FileInDoc = FileInDoc & "Office \endash  Night (4)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 2
            LineNo = LineNo + 2
        End If
        If FVS.FVSResponseFactor < 8 Then
            FileInDoc = FileInDoc & "Workshops \endash  Day (8)\par" & vbCrLf
            FileInDoc = FileInDoc & "Workshops \endash  Night (8)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 2
            LineNo = LineNo + 2
        End If
        If NumberOfCategories = 0 Then
            FileInDoc = FileInDoc & "None\par" & vbCrLf
            LineNo = LineNo + 1
        End If
        ' Reset so that the LORVARA list decides on "None" by itself.
        NumberOfCategories = 0
        ' The blank line and the next heading are counted together by the LineNo + 2 below.
        FileInDoc = FileInDoc & "\par" & vbCrLf
        FileInDoc = FileInDoc & "LORVARA recommended multiplying factors passed:\par" & vbCrLf
        LineNo = LineNo + 2
        ' Same independent tests, against the LORVARA limits. A factor of 30 passes only Stairs -
        ' Light use (32) and Car park (65), giving two lines. A factor of 65 or more gives "None".
        If FVS.FVSResponseFactor < 8 Then
            FileInDoc = FileInDoc & "Office (8)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 1
            LineNo = LineNo + 1
        End If
        If FVS.FVSResponseFactor < 4 Then
            FileInDoc = FileInDoc & "Shopping hall (4)\par" & vbCrLf
            FileInDoc = FileInDoc & "Dealing floor (4)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 2
            LineNo = LineNo + 2
        End If
        If FVS.FVSResponseFactor < 32 Then
            FileInDoc = FileInDoc & "Stairs - Light use (32)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 1
            LineNo = LineNo + 1
        End If
        If FVS.FVSResponseFactor < 24 Then
            FileInDoc = FileInDoc & "Stairs - Heavy use (24)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 1
            LineNo = LineNo + 1
        End If
        If FVS.FVSResponseFactor < 65 Then
            FileInDoc = FileInDoc & "Car park (65)\par" & vbCrLf
            NumberOfCategories = NumberOfCategories + 1
            LineNo = LineNo + 1
        End If

        If NumberOfCategories = 0 Then
            FileInDoc = FileInDoc & "None\par" & vbCrLf
            LineNo = LineNo + 1
        End If
        FileInDoc = FileInDoc & "\par" & vbCrLf
        LineNo = LineNo + 1

        'Results and output come from:
        LastWasPageHeaderFlag = False
        ' The summary report adds the critical bay's dynamic properties and beam data. The full
        ' report adds floor plate results and a section for every bay. Both reports share the
        ' general, slab, loading and vibration input sections.
        If ReportType = 0 Then
            AppendFloorPlateCriticalDynamicProps(FileInDoc)
            ' Each heading is preceded by CheckNewPage, so that LineNo stays in step with the
            ' lines appended.
            CheckNewPage(FileInDoc)
            FileInDoc = FileInDoc & "\pard\lang1033\f0 \ul\b Summary Input Data\par\ulnone\b0" & vbCrLf
            CheckNewPage(FileInDoc)
            FileInDoc = FileInDoc & "\pard\lang1033\f0 \par" & vbCrLf

            'Input
            AppendBeamsArrangementsData(FileInDoc)
            AppendCriticalBayBeamData(FileInDoc)
            AppendSlabData(FileInDoc)
            AppendLoadingData(FileInDoc)
            AppendVibrationAnalysisData(FileInDoc)
        Else

            'FVSCriticalBayIndexX is index of the critical bay for the main beam
            'FVSCriticalBayIndexY is index of critucal bay for secondary beam. If secondary beam arrangement is 0, 
            'then FVSCriticalBayIndexX is the index of the critical bay
            CheckNewPage(FileInDoc)
            ' The full report goes straight to its input headings. Its critical values appear
            ' later, in the output results section.
            FileInDoc = FileInDoc & "\pard\lang1033\f0 \ul\b Floor Plate Input Data\par\ulnone\b0" & vbCrLf
            CheckNewPage(FileInDoc)
            FileInDoc = FileInDoc & "\pard\lang1033\f0 \par" & vbCrLf

            AppendBeamsArrangementsData(FileInDoc)
            AppendSlabData(FileInDoc)
            AppendLoadingData(FileInDoc)
            AppendVibrationAnalysisData(FileInDoc)

            ' Results follow the inputs, and the per-bay listing comes last because it is the
            ' longest section.
            AppendFllorPlateOutputResults(FileInDoc)

            AppendBaySpecificData(FileInDoc)
        End If
        ' Closes the document group opened with \rtf1 at the start.
        FileInDoc = FileInDoc & "}"
        Return FileInDoc
    End Function

    ''' <summary>
    ''' Summary section for the critical bay: frequency, modal mass, weighting factor and
    ''' acceleration. The order of the lines matches the full report's output section.
    ''' </summary>
    Private Sub AppendFloorPlateCriticalDynamicProps(ByRef buf As String)
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul\b Floor Plate Critical Dynamic Properties\ulnone\b0\par" & vbCrLf
        CheckNewPage(buf)
        ' The bay label is a letter from Chr(X index + 65) followed by the Y index. X = 1 and Y =
        ' 0 give "B0", the same form that ConvertIndices produces.
        buf = buf & "\pard\nowidctlpar\qj Critical bay: " & Chr(FVS.FVSCriticalBayIndexX + 65) & Convert.ToString(FVS.FVSCriticalBayIndexY) & " \par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\nowidctlpar\qj Critical fundamental frequency: " & Convert.ToString(Math.Round(FVS.FVSCriticalFundamentalFrequency, 2)) & " Hz\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Critical modal mass: " & Convert.ToString(Math.Round(FVS.FVSCriticalModalMass, 2)) & " kg\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Critical frequency weighting factor: " & Convert.ToString(Math.Round(FVS.FVSWeightingRatio, 2)) & " \par" & vbCrLf

        CheckNewPage(buf)
        ' Rounded to four decimals, so 0.012345 is shown as 0.0123. The \super and \nosupersub
        ' pair raises only the "2".
        buf = buf & "\pard\lang1033\f0 Critical floor plate response acceleration: " & Convert.ToString(Math.Round(FVS.FVSResponseAcceleration, 4)) & " m/s\super 2\nosupersub\par" & vbCrLf

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
    End Sub

    ''' <summary>
    ''' Writes the beam data for the critical bay. Secondary beams are read through FVS's default
    ''' indexer with the Y index, and primary beams through FVSColumn with the X index. With no
    ''' secondary beams the routine returns before the primary section and before the closing blank
    ''' line.
    ''' </summary>
    Private Sub AppendCriticalBayBeamData(ByRef buf As String)
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul Critical Bay Beam Data\ulnone\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 For secondary beams - \par" & vbCrLf
        CheckNewPage(buf)
        ' Values are converted with Convert.ToString without rounding, so they print as stored.
        buf = buf & "\pard\lang1033\f0 Span: " & Convert.ToString(FVS(FVS.FVSCriticalBayIndexY).Span) & " m\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Depth: " & Convert.ToString(FVS(FVS.FVSCriticalBayIndexY).Depth) & " mm\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Top section: " & FVS(FVS.FVSCriticalBayIndexY).SectionTop.SectionName & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Bottom section: " & FVS(FVS.FVSCriticalBayIndexY).SectionBot.SectionName & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Deflection calculated or input? "
        ' The input deflection line appears only when deflection was entered rather than
        ' calculated. It is scaled by 1000 for the mm label, so 0.0125 is shown as 12.5.
        If FVS(FVS.FVSCriticalBayIndexY).CalculateDeflection = True Then
            buf = buf & "Calculated\par" & vbCrLf
        Else
            buf = buf & "User input\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Input deflection = " & Convert.ToString(FVS(FVS.FVSCriticalBayIndexY).Deflection * 1000.0) & " mm\par" & vbCrLf
        End If

        ' This early return skips both the primary beam lines and the trailing blank paragraph.
        If FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.No_secondary_beams Then Return
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 For primary beams - \par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Span: " & Convert.ToString(FVS.FVSColumn(FVS.FVSCriticalBayIndexX).Span) & " m\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Depth: " & Convert.ToString(FVS.FVSColumn(FVS.FVSCriticalBayIndexX).Depth) & " mm\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Top section: " & FVS.FVSColumn(FVS.FVSCriticalBayIndexX).SectionTop.SectionName & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Bottom section: " & FVS.FVSColumn(FVS.FVSCriticalBayIndexX).SectionBot.SectionName & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Deflection calculated or input? "
        If FVS.FVSColumn(FVS.FVSCriticalBayIndexX).CalculateDeflection = True Then
            buf = buf & "Calculated\par" & vbCrLf
        Else
            buf = buf & "User input\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Input deflection = " & Convert.ToString(FVS.FVSColumn(FVS.FVSCriticalBayIndexX).Deflection * 1000.0) & " mm\par" & vbCrLf
        End If

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
    End Sub

    ''' <summary>
    ''' General section: beam type, secondary arrangement, construction type, continuity, edge beams
    ''' and bay counts. Each label and its value end with one \par and share one CheckNewPage call,
    ''' so each counts as one line.
    ''' </summary>
    Private Sub AppendBeamsArrangementsData(ByRef buf As String)
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul General\par\ulnone" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0  Type of beam: "
        ' Any beam type other than FENVAVIA is reported as "Cellular beam".
        If FVS.FVSBeamArrangements.BeamType = FVSMain.BeamTypes.FENVAVIA Then
            buf = buf & "FENVAVIA"
        Else
            buf = buf & "Cellular beam"
        End If
        buf = buf & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Secondary Beam arrangement: "
        ' Any arrangement that is neither none nor one is written as two intermediate beams.
        If (FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.No_secondary_beams) Then
            buf = buf & "No intermediate secondary beams"
        ElseIf (FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.One_secondary_beam) Then
            buf = buf & "One intermediate secondary beam"
        Else
            buf = buf & "Two intermediate secondary beams"
        End If
        buf = buf & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Construction type: "
        If FVS.FVSBeamArrangements.Composite = True Then
            buf = buf & "Composite"
        Else
            buf = buf & "Non-composite"
        End If
        buf = buf & "\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Is secondary beam continuous over the support? "
        If FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = True Then
            buf = buf & "Yes"
        Else
            buf = buf & "No"
        End If
        buf = buf & "\par" & vbCrLf

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Are primary edge beams supporting cladding? "
        If FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = True Then
            buf = buf & "Yes"
        Else
            buf = buf & "No"
        End If
        buf = buf & "\par" & vbCrLf

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Number of bays in X direction: " & Convert.ToString(FVS.FVSNumberofBaysX) & "\par" & vbCrLf

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Number of bays in Y direction: " & Convert.ToString(FVS.FVSNumberofBaysY) & "\par" & vbCrLf

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf

    End Sub


    ''' <summary>
    ''' Slab section. Which lines appear depends on the slab type and the form of construction, and
    ''' each emitted line has its own CheckNewPage call.
    ''' </summary>
    Private Sub AppendSlabData(ByRef buf As String)
        Dim slab As SlabDetails

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul Slab Data\par\ulnone" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0  Type of slab construction: "
        slab = FVS.FVSSlabDetails
        ' Composite metal slabs show the deck profile. hp is scaled by 1000 for the mm label, so
        ' 0.06 is shown as 60.
        If slab.SlabType = FVSMain.SlabTypes.Composite_Metal Then
            buf = buf & "Composite metal\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Name of profile: " & slab.DeckProfile.Name & "\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Depth of profile: " & Convert.ToString(slab.DeckProfile.hp * 1000.0) & " mm\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Overall depth of slab: " & Convert.ToString(slab.SlabDepth) & " mm\par" & vbCrLf
        Else
            buf = buf & "Concrete\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Form of construction: "
            ' For other slab types, precast composite shows plank thickness and weight. Every
            ' other construction type is reported as a solid slab.
            If slab.ConstructionType = FVSMain.ConstructionTypes.PrecastComposite Then
                buf = buf & "Precast composite slab\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Thickness of plank: " & Convert.ToString(slab.PlankThickness) & " mm\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Weight of plank: " & Convert.ToString(slab.PlankWeight) & " kN/m\super 2\nosupersub\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Overall depth of slab: " & Convert.ToString(slab.SlabDepth) & " mm\par" & vbCrLf
            Else
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Solid slab\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Overall depth of slab: " & Convert.ToString(slab.SlabDepth) & " mm\par" & vbCrLf
            End If
        End If
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Type of concrete: "
        ' Any concrete type other than Lightweight is reported as Normal.
        If slab.ConcreteType = FVSMain.ConcreteTypes.Lightweight Then
            buf = buf & "Lightweight\par" & vbCrLf
        Else
            buf = buf & "Normal\par" & vbCrLf
        End If
        ' A dynamic inertia entered by the user is printed as stored, with no rounding or scaling.
        If slab.CalculateDynamicInertia = True Then
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Slab dynamic inertia calculated or user input? Calculated\par" & vbCrLf
        Else
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Slab dynamic inertia calculated or user input? User input\par" & vbCrLf
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Input slab dynamic inertia: " & slab.DynamicInertia & " cm\super 4\nosupersub\par" & vbCrLf
        End If

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
    End Sub

    ''' <summary>
    ''' Loading section. The three loads are concatenated as stored, with no rounding.
    ''' </summary>
    Private Sub AppendLoadingData(ByRef buf As String)

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul Loading Data\ulnone\par" & vbCrLf


        Dim load As Loadings
        load = FVS.FVSLoadings

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Imposed load due to occupancy: " & load.ImposedLoadOccupation & " kN/m\super 2\nosupersub\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Imposed load due to partitions: " & load.ImposedLoadsPartitions & " kN/m\super 2\nosupersub\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Superimposed load – ceilings, services and finishes: " & load.CeilingServicesFinishes & " kN/m\super 2\nosupersub\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
    End Sub

    ''' <summary>
    ''' Turns the description strings stored in FVSDesignCriteria into report wording. Damping
    ''' descriptions must match in full, ignoring case. Weighting descriptions only need to contain
    ''' the key phrase.
    ''' </summary>
    Private Sub AppendVibrationAnalysisData(ByRef buf As String)
        Dim WeightingRatio As String

        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul Vibration Analysis Data\ulnone\par" & vbCrLf
        With FVS.FVSDesignCriteria
            ' StrComp returns 0 for equal text. Any other description, including an empty one,
            ' falls through to the partitions wording.
            If StrComp(.DampingRatioDescription, "Bare floors or low level furnish", CompareMethod.Text) = 0 Then
                WeightingRatio = "Bare or lightly furnished floor"
            ElseIf StrComp(.DampingRatioDescription, "Fully fitted out floors, normal use", CompareMethod.Text) = 0 Then
                WeightingRatio = "Fully fitted out and furnished floors in normal use"
            Else
                WeightingRatio = "Floor where partitions interrupt the mode of vibration"
            End If
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Critical damping ratio floor type: " & WeightingRatio & "\par" & vbCrLf

            ' InStr returns a position above 0 when the phrase occurs anywhere in the text.
            ' "Critical areas" is tested first, so a description containing both phrases gets the
            ' critical wording.
            If InStr(.WeightingRatioDescription, "Critical areas", CompareMethod.Text) > 0 Then
                WeightingRatio = "Critical working areas (e.g. hospital operating theatres)"
            ElseIf InStr(.WeightingRatioDescription, "General areas", CompareMethod.Text) > 0 Then
                WeightingRatio = "General areas (e.g. residential, offices, wards etc)"
            Else
                WeightingRatio = "Workshops and circulation spaces"
            End If
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 Weighting factor room type: " & WeightingRatio & "\par" & vbCrLf

            CheckNewPage(buf)
            ' The axis text is written without escaping.
            buf = buf & "\pard\lang1033\f0 Weighting factor vibration axis: " & .Axis & "\par" & vbCrLf
        End With
        ' In the summary report this is the last section, so the trailing blank paragraph is
        ' written only for the full report.
        If TypeOfReport <> 0 Then
            CheckNewPage(buf)
            buf = buf & "\pard\lang1033\f0 \par" & vbCrLf

        End If
    End Sub

    ''' <summary>
    ''' Output section of the full report: slab dynamic inertia plus the same critical values the
    ''' summary section shows.
    ''' </summary>
    Private Sub AppendFllorPlateOutputResults(ByRef buf As String)
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul\b Floor Plate Output Results\ulnone\b0\par" & vbCrLf

        CheckNewPage(buf)
        ' 1e8 is the number of cm⁴ in one m⁴, so 2.5e-5 is shown as 2500 before rounding to two
        ' decimals.
        buf = buf & "\pard\lang1033\f0 Slab dynamic inertia: " & Convert.ToString(Math.Round(FVS.FVSSlabDetails.Isv * 100000000.0, 2)) & " cm\super 4\nosupersub\par" & vbCrLf
        CheckNewPage(buf)
        ' ConvertIndices turns the X index into a letter and keeps the Y index as a number.
        buf = buf & "\pard\lang1033\f0 Critical bay: " & ConvertIndices(FVS.FVSCriticalBayIndexX, FVS.FVSCriticalBayIndexY) & " \par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Critical fundamental frequency: " & Convert.ToString(Math.Round(FVS.FVSCriticalFundamentalFrequency, 2)) & " Hz\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Critical modal mass: " & Convert.ToString(Math.Round(FVS.FVSCriticalModalMass, 2)) & " kg\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Critical frequency weighting factor: " & Convert.ToString(Math.Round(FVS.FVSWeightingRatio, 2)) & " \par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 Critical floor plate response acceleration: " & Convert.ToString(Math.Round(FVS.FVSResponseAcceleration, 4)) & " m/s\super 2\nosupersub\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\par" & vbCrLf
    End Sub

    ''' <summary>
    ''' Full-report listing of every bay. X is the outer loop and Y the inner one, so a 2 by 2 floor
    ''' prints A0, A1, B0, B1. Secondary beam inputs come from FVS(j), primary beam inputs from
    ''' FVSColumn(i), and results from FVSBay(i, j).
    ''' </summary>
    Private Sub AppendBaySpecificData(ByRef buf As String)
        Dim ij As String
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \ul\b Bay-Specific Data\ulnone\b0\par" & vbCrLf
        CheckNewPage(buf)
        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
        ' If either bay count is zero the loops do not run, and only the heading and a blank line
        ' are written.
        For i As Long = 0 To FVS.FVSNumberofBaysX - 1
            For j As Long = 0 To FVS.FVSNumberofBaysY - 1
                ij = ConvertIndices(i, j)

                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 \ul Bay " & ij & " Input Data\ulnone\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Span: " & Convert.ToString(FVS(j).Span) & " m\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Depth: " & Convert.ToString(FVS(j).Depth) & " mm\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Top section: " & FVS(j).SectionTop.SectionName & "\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Bottom section: " & FVS(j).SectionBot.SectionName & "\par" & vbCrLf
                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 Deflection calculated or input? "
                CheckNewPage(buf)
                If FVS(j).CalculateDeflection = True Then
                    buf = buf & "Calculated\par" & vbCrLf
                Else
                    buf = buf & "User input\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Input deflection = " & Convert.ToString(FVS(j).Deflection * 1000.0) & " mm\par" & vbCrLf
                End If

                ' Primary beam inputs are printed only when secondary beams exist, the same rule
                ' the critical bay section follows.
                If FVS.FVSBeamArrangements.SecondaryBeamArrangement <> FVSMain.SecondaryBeamArrangements.No_secondary_beams Then
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 For primary beams - \par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Span: " & Convert.ToString(FVS.FVSColumn(i).Span) & " m\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Depth: " & Convert.ToString(FVS.FVSColumn(i).Depth) & " mm\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Top section: " & FVS.FVSColumn(i).SectionTop.SectionName & "\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Bottom section: " & FVS.FVSColumn(i).SectionBot.SectionName & "\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Deflection calculated or input? "
                    If FVS.FVSColumn(i).CalculateDeflection = True Then
                        buf = buf & "Calculated\par" & vbCrLf
                    Else
                        buf = buf & "User input\par" & vbCrLf
                        CheckNewPage(buf)
                        buf = buf & "\pard\lang1033\f0 Input deflection = " & Convert.ToString(FVS.FVSColumn(i).Deflection * 1000.0) & " mm\par" & vbCrLf
                    End If
                End If

                CheckNewPage(buf)
                buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
                CheckNewPage(buf)

                buf = buf & "\pard\lang1033\f0 \ul Bay " & ij & " Results\ulnone"
                ' The marker is added to the results heading of the one bay whose two indices both
                ' match the critical indices.
                If i = FVS.FVSCriticalBayIndexX And j = FVS.FVSCriticalBayIndexY Then
                    buf = buf & " ***Critical Bay*** "
                End If
                buf = buf & "\par" & vbCrLf
                CheckNewPage(buf)

                buf = buf & "\pard\lang1033\f0 In secondary beam direction -\par" & vbCrLf

                With FVS.FVSBay(i, j)
                    ' Composite floors add the effective slab width and use composite inertia.
                    ' Non-composite floors use non-composite inertia. Widths are scaled by 1000 to
                    ' mm, and inertias by 1e8 to cm⁴.
                    If FVS.FVSBeamArrangements.Composite = True Then
                        CheckNewPage(buf)
                        buf = buf & "\pard\lang1033\f0 Effective composite slab width: " & Convert.ToString(Math.Round(.EffectiveCompositeSlabWidthSecondaryDirection * 1000.0, 2)) & " mm\par" & vbCrLf
                    End If
                    CheckNewPage(buf)
                    If FVS.FVSBeamArrangements.Composite = True Then
                        buf = buf & "\pard\lang1033\f0 Dynamic inertia: " & Convert.ToString(Math.Round(.SecondaryBeamCompositeInertia * 100000000.0, 2)) & " cm\super 4\nosupersub\par" & vbCrLf
                    Else
                        buf = buf & "\pard\lang1033\f0 Dynamic inertia: " & Convert.ToString(Math.Round(.SecondaryBeamNonCompositeInertia * 100000000.0, 2)) & " cm\super 4\nosupersub\par" & vbCrLf
                    End If
                    CheckNewPage(buf)
                    ' Scaled to mm and rounded to one decimal, so 0.01234 is shown as 12.3.
                    buf = buf & "\pard\lang1033\f0 Total deflection for secondary mode: " & Convert.ToString(Math.Round(.DeflectionSecondaryDirection * 1000.0, 1)) & " mm\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Natural frequency: " & Convert.ToString(Math.Round(.SecondaryBeamNaturalFrequency, 2)) & " Hz\par" & vbCrLf

                    ' The primary direction results appear only with secondary beams, in step with
                    ' the primary input block above.
                    If FVS.FVSBeamArrangements.SecondaryBeamArrangement <> FVSMain.SecondaryBeamArrangements.No_secondary_beams Then
                        CheckNewPage(buf)
                        buf = buf & "\pard\lang1033\f0 In primary beam direction -\par" & vbCrLf
                        If FVS.FVSBeamArrangements.Composite = True Then
                            CheckNewPage(buf)
                            buf = buf & "\pard\lang1033\f0 Effective composite slab width: " & Convert.ToString(Math.Round(.EffectiveCompositeSlabWidthPrimaryDirection * 1000.0, 2)) & " mm\par" & vbCrLf
                        End If
                        CheckNewPage(buf)
                        If FVS.FVSBeamArrangements.Composite = True Then
                            buf = buf & "\pard\lang1033\f0 Dynamic inertia: " & Convert.ToString(Math.Round(.PrimaryBeamCompositeInertia * 100000000.0, 2)) & " cm\super 4\nosupersub\par" & vbCrLf
                        Else
                            buf = buf & "\pard\lang1033\f0 Dynamic inertia: " & Convert.ToString(Math.Round(.PrimaryBeamNonCompositeInertia * 100000000.0, 2)) & " cm\super 4\nosupersub\par" & vbCrLf
                        End If
                        CheckNewPage(buf)
                        buf = buf & "\pard\lang1033\f0 Total deflection for primary mode: " & Convert.ToString(Math.Round(.DeflectionPrimaryDirection * 1000.0, 1)) & " mm\par" & vbCrLf
                        CheckNewPage(buf)
                        buf = buf & "\pard\lang1033\f0 Natural frequency: " & Convert.ToString(Math.Round(.PrimaryBeamNaturalFrequency, 1)) & " Hz\par" & vbCrLf
                    End If
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 For bay:\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Fundamental frequency: " & Convert.ToString(Math.Round(.FundamentalFrequency, 2)) & " Hz\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Distributed mass of bay: " & Convert.ToString(Math.Round(.DistributedFloorMass, 1)) & " kg/m\super 2\nosupersub\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Effective floor length: " & Convert.ToString(Math.Round(.EffectiveFloorLength, 1)) & " m\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Effective floor width: " & Convert.ToString(Math.Round(.EffectiveFloorWidth, 1)) & " m\par" & vbCrLf
                    CheckNewPage(buf)
                    ' The deflection ratio is printed only for bays whose secondary beam
                    ' deflection was entered by the user. This is the same test that prints the
                    ' input deflection line.
                    If FVS(j).CalculateDeflection = False Then
                        buf = buf & "\pard\lang1033\f0 Ratio of calculated/input deflection: " & Convert.ToString(Math.Round(.DeflectionRatio, 4)) & "\par" & vbCrLf
                        CheckNewPage(buf)
                    End If
                    buf = buf & "\pard\lang1033\f0 Modal mass of bay: " & Convert.ToString(Math.Round(.ModalMass, 1)) & " kg\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Response acceleration of bay: " & Convert.ToString(Math.Round(.ResponseAcceleration, 4)) & " m/s\super 2\nosupersub\par" & vbCrLf
                    CheckNewPage(buf)
                    buf = buf & "\pard\lang1033\f0 Response factor of bay: " & Convert.ToString(Math.Round(.ResponseFactor, 2)) & " \par" & vbCrLf

                    ' The blank separator is skipped after the final bay, the one with the last X
                    ' and last Y index, so the listing ends on its last result line.
                    If Not (i = FVS.FVSNumberofBaysX - 1 And j = FVS.FVSNumberofBaysY - 1) Then
                        CheckNewPage(buf)
                        buf = buf & "\pard\lang1033\f0 \par" & vbCrLf
                    End If

                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Two-line header: the application version and the file name, then the page label at a tab
    ''' stop. The PageNo parameter hides the module field, so the header shows whatever number is
    ''' passed in.
    ''' </summary>
    Private Sub AppendPageHeader(ByRef buf As String, PageNo As Integer)
        Dim SpaceStr As String
        Dim Version As String
        SpaceStr = ""
        ' The version comes from the running assembly's application info.
        Version = My.Application.Info.Version.ToString
        ' Single-digit page numbers get two extra spaces before "Page", so "Page 9" is padded and
        ' "Page 10" is not.
        If Convert.ToString(PageNo).Length = 1 Then SpaceStr = "  "
        buf = buf & "\pard\nowidctlpar\tx2410\tx3969\lang2057\f0\b0\ulnone\fs22 Dalrezo Cell-Vibe Version " & Version & "  \'a9 Example Engineering Bureau 2008" _
                            & "\par\pard\nowidctlpar\tx7526 " & "File Name: " & FileNameInReport _
                            & "\tab " & SpaceStr & "Page " & PageNo & "\par"
        ' Pages after the first get an extra blank paragraph below the header.
        If PageNo > 1 Then
            buf = buf & "\pard\lang1033\f0\fs22\par"
        End If

    End Sub

    ''' <summary>
    ''' Appends the file Data\Logos.rtf, found under the application directory, as raw RTF text. If
    ''' the file is absent, it shows a message box, returns False and appends nothing.
    ''' </summary>
    Private Function AppendLogos(ByRef buf As String) As Boolean
        If Not My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Data\Logos.rtf") Then
            MsgBox("Logos.rtf file is missing. Please reinstall software.", vbCritical, "Dalrezo Cell-Vibe")
            Return False
        Else
            buf = buf & My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\Data\Logos.rtf")
        End If
    End Function
    ''' <summary>
    ''' Project block. Each field is trimmed and shortened to a pixel width before escaping: 296 for
    ''' the left column, 138 for the right column and 505 for Floor Ref. Shortening comes first, so
    ''' the width is measured on the text as it will be displayed.
    ''' </summary>
    Private Sub AppendProjectDetails(ByVal Project As ProjectDetails, ByRef buf As String)
        buf = buf & "\pard\f0\fs22  \lang1033\f1\fs12\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\f0\fs16\par"
        buf = buf & "\pard\tx994\tx5396\tx6532  \lang2057\fs22 Company:\tab " & EscapeRtf(EllipsisByWidthinPixels(Project.Company, 296)) & "\tab Job number:\tab " & EscapeRtf(EllipsisByWidthinPixels(Project.JobNumber, 138)) & "\par"
        buf = buf & "\pard\nowidctlpar\tx994\tx5396\tx6532  Client: \tab " & EscapeRtf(EllipsisByWidthinPixels(Project.Client, 296)) & "\tab Engineer: \tab " & EscapeRtf(EllipsisByWidthinPixels(Project.Engineer, 138)) & "\tab\par"
        buf = buf & "\pard\nowidctlpar\tx994\tx5396\tx6532  Project:\tab " & EscapeRtf(EllipsisByWidthinPixels(Project.Project, 296)) & "\tab Revision: \tab " & EscapeRtf(EllipsisByWidthinPixels(Project.Revision, 138)) & "\par"
        buf = buf & "\pard\nowidctlpar\tx994\tx2835\tx3969  Floor Ref:\tab " & EscapeRtf(EllipsisByWidthinPixels(Project.FloorRef, 505)) & "\tab\par"
        buf = buf & "\pard\nowidctlpar\fi720\tx2835\tx3969\tab\par"
        ' Fixed reference text. \i and \i0 set the title in italics across the two paragraphs.
        buf = buf & "\pard\nowidctlpar Analysis in accordance with the Simplified Method given in \i Design of Floors for Vibration: \par"
        buf = buf & "\pard\nowidctlpar A New Approach,\i0  LORVARA P-354, Example Engineering Bureau 2008.\par"
        buf = buf & "\pard\lang1033\f1\fs12\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\'be\f0\fs16\par"
        buf = buf & "\lang2057\f2\fs20\par"
    End Sub
    ''' <summary>
    ''' Writes the floor plan heading and the caller's floor plan RTF, then a page break and the
    ''' page 2 header. A span table follows: columns are lettered from A with FVSColumn spans, and
    ''' rows are numbered from 0 with FVS(row) spans.
    ''' </summary>
    Private Sub AppendFloorPlan(ByVal FloorPlanRtfString As String, ByRef buf As String)
        buf = buf & "\pard\nowidctlpar\b0\par"
        buf = buf & "\ul\b Floor Plan\par"
        buf = buf & "\pard\nowidctlpar\par"
        buf = buf & FloorPlanRtfString
        ' This break is written directly rather than through CheckNewPage, so PageNo does not
        ' change here. GenerateReport sets PageNo to 2 afterwards to match the header written
        ' below.
        buf = buf & strNewPageMarker
        AppendPageHeader(buf, 2)

        buf = buf & "\b\ul\lang2057\fs22 Span Summary\par"
        buf = buf & "\pard\nowidctlpar\ri-22\tx1562\tx2840\tx3976\tx5112\tx6248\tx7384\ulnone\b0 Column"
        For i As Long = 1 To FVS.FVSNumberofBaysX
            ' With i starting at 1, Chr(64 + i) gives A for the first column. Rows are labelled i
            ' - 1, starting at 0, to match the bay labels from ConvertIndices.
            buf = buf & "\tab " & Chr(64 + i)
        Next i
        buf = buf & "\par"
        buf = buf & "\pard\nowidctlpar\ri-590\tx1562\tx2840\tx3976\tx5112\tx6248\tx7384 Span (m)"
        For i As Long = 1 To FVS.FVSNumberofBaysX
            ' FVSColumn is zero-based, hence the i - 1 index.
            buf = buf & "\tab " & CStr(FVS.FVSColumn(i - 1).Span)
        Next i
        buf = buf & "\par"
        buf = buf & "\pard\nowidctlpar\ri-590\tx1701\tx3261\tx4678\tx6237\tx7655\tx8662\par"
        buf = buf & "\pard\nowidctlpar\ri-732\tx1562\tx2840\tx3976\tx5112\tx6248\tx7384 Row"
        For i As Long = 1 To FVS.FVSNumberofBaysY
            buf = buf & "\tab " & CStr(i - 1)
        Next i
        buf = buf & "\par"
        buf = buf & "\pard\nowidctlpar\ri-22\tx1562\tx2840\tx3976\tx5112\tx6248\tx7384 Span (m)"
        For i As Long = 1 To FVS.FVSNumberofBaysY
            buf = buf & "\tab " & CStr(FVS(i - 1).Span)
        Next i
        buf = buf & "\par"
        buf = buf & "\pard\lang1033\f0\fs22\par"
    End Sub
    ''' <summary>
    ''' Called before each counted line is appended. It increments LineNo first, and when the count
    ''' exceeds 48 it appends the break marker and the header for the next page, then sets LineNo to
    ''' 3. For example, LineNo 48 on page 4 becomes 49, page 5's header is written, and LineNo
    ''' resets to 3.
    ''' </summary>
    Private Sub CheckNewPage(ByRef buf As String)
        LineNo = LineNo + 1
        If LineNo > 48 Then
            PageNo = PageNo + 1
            buf = buf & strNewPageMarker
            AppendPageHeader(buf, PageNo)
            LineNo = 3
            LastWasPageHeaderFlag = True
        Else
            LastWasPageHeaderFlag = False
        End If
    End Sub
    ''' <summary>
    ''' Turns zero-based bay indices into a label, so (2, 3) gives "C3". Column indices 0 to 25 give
    ''' A to Z. Larger values give the characters that follow Z in the character set.
    ''' </summary>
    Public Function ConvertIndices(ByVal i As Long, ByVal j As Long) As String
        ConvertIndices = Chr(65 + i) & j
    End Function
    ''' <summary>
    ''' Backslashes are replaced first. Otherwise the backslashes added in front of braces would be
    ''' doubled again. "x\y" becomes "x\\y" and "a{b}" becomes "a\{b\}". All other characters pass
    ''' through unchanged.
    ''' </summary>
    Private Function EscapeRtf(ByVal Str As String) As String
        Return Replace(Replace(Replace(Str, "\", "\\"), "{", "\{"), "}", "\}")
    End Function
    ''' <summary>
    ''' Trims Str, then shortens it to no wider than a run of W characters in the italic font. The
    ''' run has Limit - 1 characters but never fewer than one, so Limit 10 measures nine W's. A
    ''' Limit below 1 gives PadRight a negative width, which raises an exception.
    ''' </summary>
    Public Function EllipsisW(ByVal Str As String, ByVal Limit As Integer) As String
        Dim CatFont = New Font("Times New Roman", 11, FontStyle.Italic)
        Dim Mn As SizeF
        Dim Mt As SizeF
        Dim AddEll As Boolean = False
        Dim C As Char
        Str = Trim(Str)
        C = Convert.ToChar("W")
        ' PadRight pads "W" with more W's up to the requested total length.
        Mn = TextRenderer.MeasureText("W".PadRight(Limit - 1, C), CatFont)
        Mt = TextRenderer.MeasureText(Str, CatFont)
        If Mt.Width <= Mn.Width Then
            Return Str
        End If
        ' Each pass drops the last character and measures the shorter text with "..." attached.
        ' AddEll records that a cut was made. If every character is removed, the result is "..."
        ' alone.
        Do While Mt.Width > Mn.Width
            Str = Mid(Str, 1, Str.Length - 1)
            If Str = "" Then
                EllipsisW = "..."
                Exit Function
            End If
            Mt = TextRenderer.MeasureText(Str + "...", CatFont)
            AddEll = True
        Loop
        If AddEll Then
            EllipsisW = Str + "..."
        Else
            EllipsisW = Str
        End If
    End Function
    ''' <summary>
    ''' Returns Str trimmed and unchanged when its width in the italic font is at most WidthLimit
    ''' pixels. Otherwise it drops characters from the end until the text plus "..." fits, or
    ''' returns "..." when no characters remain. The Using block releases the font on every exit,
    ''' including the Exit Function paths.
    ''' </summary>
    Public Function EllipsisByWidthinPixels(ByVal Str As String, ByVal WidthLimit As Integer) As String
        Using CatFont As New Font("Times New Roman", 11, FontStyle.Italic)
        Dim Mt As SizeF
        Dim AddEll As Boolean = False
        Str = Trim(Str)
        Mt = TextRenderer.MeasureText(Str, CatFont)
        If Mt.Width <= WidthLimit Then
            EllipsisByWidthinPixels = Str
            Exit Function
        End If
        ' The loop is entered only when the text is too wide, so AddEll is always True afterwards,
        ' and the result is the shortened text followed by "...".
        Do While Mt.Width > WidthLimit
            Str = Mid(Str, 1, Str.Length - 1)
            If Str = "" Then
                EllipsisByWidthinPixels = "..."
                Exit Function
            End If
            Mt = TextRenderer.MeasureText(Str + "...", CatFont)
            AddEll = True
        Loop
        If AddEll Then
            EllipsisByWidthinPixels = Str + "..."
        Else
            EllipsisByWidthinPixels = Str
        End If
        End Using
    End Function
End Module
