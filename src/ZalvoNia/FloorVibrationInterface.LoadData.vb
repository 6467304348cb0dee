' Loads a saved floor vibration model from a text file of "Keyword = Value" lines into the form's
' Project and FVS data, then rebuilds the interface. LoadData reads the file twice. The first pass
' checks each line's keyword, format and range against the limits of the form's own controls and
' of its dialogs, and stops with a message at the first problem. Only a file that passes every
' check is reopened and assigned, so both passes must read the same lines in the same order.
' ResetInterface then clears drawing and selection state and records the loaded file.
Imports System.IO
Imports Lorvara.GUI.CellVibCbxxWin


#Region "FVMainForm"
Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every failure path leaves the current model as it was: declining to discard unsaved work,
    ''' cancelling the dialog, or any failed check. The first pass assigns only to local variables.
    ''' Project and FVS change only in the second pass, so a file that fails late, for example in
    ''' its last row block, still keeps the previous data. On success the method calls
    ''' ResetInterface, shows a message, records events when enabled and sets ImportSuccessfulFlag.
    ''' </summary>
    Private Sub LoadData()

        ' These two are kept across the slab checks so the precast topping test after SlabDepth
        ' can use them. Both start at 0, and every path that reaches that test has already
        ' overwritten them from the file.
        Dim slabtype, SlabConstructionType As Long
        slabtype = 0
        SlabConstructionType = 0

        ' ResetInterface clears UnsavedChangesFlag after a successful load, so a second load
        ' straight after the first asks nothing. Answering No returns before the open dialog is
        ' shown.
        If UnsavedChangesFlag Then
            If MsgBox("Current data will be erased unless you save first." + vbCrLf + "Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Dalrezo Cell-Vibe") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' The All files entry lets a file with any extension be chosen. Its content must still
        ' pass the same checks.
        OpenFileDialog1.DefaultExt = "fvs"
        OpenFileDialog1.Filter = "FVS files (*.fvs)|*.fvs|All files (*.*)|*.*"

        ' Cancelling here returns before any file is opened. The unsaved-work question has already
        ' been answered by this point.
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        Dim FileName, FileLine As String

        ' The same path is opened twice, once for checking and once for reading values. It is then
        ' handed to ResetInterface as the new save target.
        FileName = OpenFileDialog1.FileName

        ' The next open starts in the folder of the chosen file. This is set before the file is
        ' read, so it changes even when the load fails.
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(OpenFileDialog1.FileName).DirectoryName

        ' stringArray holds a line split on '='. arrayA holds a value split on '.' or ':'. Only
        ' stringArray(0) and stringArray(1) are examined, so a numeric value is the text between
        ' the first and a possible second '='.
        Dim stringArray, arrayA As String()
        Dim FoundIndex As Long
        ' The version parts stay as text. They are converted with CInt at each VersionIsFrom call,
        ' and those conversions rely on the IsNumeric check made right after the split.
        Dim versionMajor, versionMinor, versionBuild, versionRevision As String
        ' Counts physical file lines for error messages only. The fixed header lines carry
        ' hard-coded numbers in their messages. From the slab type line on, LineNumber is raised
        ' by one for each line read.
        Dim LineNumber As Long
        Dim i As Long
        ' The first pass keeps these counts, and both passes use them to bound their column and
        ' row loops. The second pass therefore reads exactly as many bay blocks as were checked.
        Dim numberofbaysX, numberofbaysY As Long
        ' These dialog variables are only built to read the limits of one of their controls, and
        ' they are disposed straight after each check.
        Dim SlabDetailsForm As FrmSlabDetials
        Dim LoadingsForm As FrmLoadings

        ' First pass: checks only. The Using block disposes the reader on every Exit Sub, so each
        ' explicit Close just releases the file before the message box appears.
        Using FileStr As New StreamReader(FileName)

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 1 : Identification
            'Floor Vibration Software Data File
            If FileStr.Peek < 0 Then
                ' An empty file stops here before any line is read.
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            ' CompareMethod.Text ignores case, but the header line is not trimmed. A leading or
            ' trailing space therefore fails the test, and the required text is "Floor Vibrations
            ' Software Data File" with the plural.
            If StrComp(FileLine, "Floor Vibrations Software Data File", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Invalid file format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 2 : Version
            'Version = 1.0.1.3
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            ' A file that ends right after its version line is rejected here, before the version
            ' text is parsed.
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' A version line with no '=' splits into a single part and is rejected. Text after a
            ' second '=' is ignored.
            stringArray = Split(FileLine, "=")
            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 2 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "Version", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 2: Version keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA = Split(Trim(stringArray(1)), ".")
            If arrayA.GetLength(0) < 4 Then
                FileStr.Close()
                MsgBox("Invalid line 2 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            versionMajor = Trim(arrayA(0))
            versionMinor = Trim(arrayA(1))
            versionBuild = Trim(arrayA(2))
            versionRevision = Trim(arrayA(3))

            ' All four parts must be numeric, because the later CInt conversions in the
            ' VersionIsFrom calls of both passes have no guard of their own.
            If Not IsNumeric(versionMajor) Or Not IsNumeric(versionMinor) Or Not IsNumeric(versionBuild) Or Not IsNumeric(versionRevision) Then
                FileStr.Close()
                MsgBox("Invalid version format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 3 : Company
            'Company = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            ' For the text fields from Company to Revision only the keyword is checked. Any value
            ' after the '=' is accepted, including an empty one such as "Company =".
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 3 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "Company", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 3: Company keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 4 : Client
            'Client = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 4 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "Client", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 4: Client keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 5 : Project
            'Project = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 5 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "Project", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 5: Project keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 6 : FloorRef
            'FloorRef=First Floor
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 6 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The keyword is trimmed before comparison, so "FloorRef=First Floor" with no spaces
            ' passes this check too.
            If StrComp(Trim(stringArray(0)), "FloorRef", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 6: FloorRef keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 7 : JobNumber
            'JobNumber = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 7 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "JobNumber", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 7: JobNumber keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 8 : Engineer
            'Engineer = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 8 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "Engineer", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 8: Engineer keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 9 : Revision
            'Revision = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 9 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "Revision", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 9: Revision keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 10 : Number Of Bays X
            'Number Of Bays X = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 10 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The keywords are single words such as NumberofBaysX, unlike the spaced wording of
            ' the section comments. The comparison ignores only case and outer spaces.
            If StrComp(Trim(stringArray(0)), "NumberofBaysX", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 10: NumberofBaysX keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The trimmed value is written back into stringArray(1), so the numeric test, the
            ' range test and the message all see the same text.
            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line 10: Number of bays X value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Check if the values are within the specified limits
            If CLng(stringArray(1)) < CLng(RalderixTextbox1.Minimum) Or CLng(stringArray(1)) > CLng(RalderixTextbox1.Maximum) Then
                FileStr.Close()
                MsgBox("Line 10: Number of bays X value: " + stringArray(1) + "  is out of range (" + RalderixTextbox1.Minimum + "-" + RalderixTextbox1.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Only this local copy is kept during checking. FVS.FVSNumberofBaysX is filled from
            ' the same line in the second pass.
            numberofbaysX = CLng(stringArray(1))

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 11 : Number Of Bays y
            'Number Of Bays y = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 11 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "NumberofBaysY", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 11: NumberofBaysY keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line 11: Number of bays Y value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Check if the values are within the specified limits
            If CLng(stringArray(1)) < CLng(RalderixTextbox2.Minimum) Or CLng(stringArray(1)) > CLng(RalderixTextbox2.Maximum) Then
                FileStr.Close()
                MsgBox("Line 11: Number of bays Y value: " + stringArray(1) + "  is out of range (" + RalderixTextbox2.Minimum + "-" + RalderixTextbox2.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' This count decides how many row blocks are checked and later read. With a value of
            ' 3, the row section must supply 18 lines, Row(0)Span through Row(2)Deflection.
            numberofbaysY = CLng(stringArray(1))

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 12 : Beam Type
            'Beam Type = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 12 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "BeamType", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 12: BeamType keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The value may be written as an index, a colon, then text. Only the part before the
            ' first ':' is used, so "1 : anything" reads as 1. Allowed values are 0 for Cellbeam
            ' and 1 for FENVAVIA.
            arrayA = Split(stringArray(1), ":")
            ' An empty value still splits into one empty element, and the IsNumeric test below
            ' rejects it.
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line 12 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line 12: Beam type selected index value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The index is checked here but not kept. BeamType is assigned from the same line in
            ' the second pass, converted with CInt.
            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 1 Then
                FileStr.Close()
                MsgBox("Line 12: Beam type selected index value: " + arrayA(0) + "  is out of range (0-Cellbeam 1-FENVAVIA).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 13 : Beam is composite
            'Beam is composite = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 13 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "BeamComposite", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 13: BeamComposite keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            stringArray(1) = Trim(stringArray(1))
            ' Only True or False, in any case, passes. Values such as 1 or Yes stop the load,
            ' which lets the second pass treat every value other than False as True.
            If Not (StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Or StrComp(stringArray(1), "True", CompareMethod.Text) = 0) Then
                FileStr.Close()
                MsgBox("Line 13: Beam is composite value should be True or False.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 14 : Number of secondary beams
            'Number of secondary beams = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 14 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "NumberofSecondaryBeams", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 14: NumberofSecondaryBeams keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line 14: Number of secondary beams value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The count is rounded the same way as the bay counts, so "-0.4" becomes 0 and passes,
            ' while "2.6" becomes 3 and fails.
            If CLng(stringArray(1)) < 0 Or CLng(stringArray(1)) > 2 Then
                FileStr.Close()
                MsgBox("Line 14: Number of secondary beams value: " + stringArray(1) + "  is out of range (0-2).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 15 : Secondary beam is continuous over support
            'Secondary beam is continuous over support = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line 15 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SecondaryBeamContinuousOverSupport", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line 15: SecondaryBeamContinuousOverSupport keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            stringArray(1) = Trim(stringArray(1))
            If Not (StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Or StrComp(stringArray(1), "True", CompareMethod.Text) = 0) Then
                FileStr.Close()
                MsgBox("Line 15: Secondary beam is continuous over support value should be True or False.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 16 : Primary beams supporting cladding
            'Primary beams supporting cladding = Value
            If FileStr.Peek < 0 Then
                ' This end-of-file test runs before the version branch. In a file without the
                ' cladding line, it is the test that guards the slab type read.
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' A file for which VersionIsFrom(1, 0, 1, 12, ...) is true carries an extra
            ' PrimaryBeamsSupportingCladding line here. For any other file the slab type line
            ' comes next. The second pass repeats this same test so both passes stay aligned.
            If VersionIsFrom(1, 0, 1, 12, CInt(versionMajor), CInt(versionMinor), CInt(versionBuild), CInt(versionRevision)) Then
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line 16 format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "PrimaryBeamsSupportingCladding", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line 16: PrimaryBeamsSupportingCladding keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                stringArray(1) = Trim(stringArray(1))
                If Not (StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Or StrComp(stringArray(1), "True", CompareMethod.Text) = 0) Then
                    FileStr.Close()
                    MsgBox("Line 16: Primary Beams Supporting Cladding value should be True or False.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' A further end-of-file test is needed inside the branch, because the branch has
                ' just used up the line that the earlier test found.
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                LineNumber = 16

            Else
                LineNumber = 15
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Slab type
            'Slab type = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabType", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabType keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA = Split(stringArray(1), ":")
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab type value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 1 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab type value: " + arrayA(0) + "  is out of range (0-Composite Metal  1-Concrete).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Kept for the precast topping test. By the range message above, 1 is Concrete.
            slabtype = CLng(arrayA(0))

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : SlabProfileType
            'SlabProfileType = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabProfileType", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabProfileType keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The trimmed profile name is passed to PD.IndexByName and rejected when the result is
            ' below zero. The second pass repeats the lookup with the same name to copy the
            ' profile values, so it depends on this check.
            If PD.IndexByName(Trim(stringArray(1))) < 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Invalid slab profile type.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : SlabConcreteType
            'SlabConcreteType = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabConcreteType", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabConcreteType keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' As with the other index fields, "1 : Lightweight" and "1" both read as 1. The text
            ' after ':' is never compared with the number.
            arrayA = Split(stringArray(1), ":")
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab concrete type value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 1 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab concrete type value: " + arrayA(0) + "  is out of range (0-Normal  1-Lightweight).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : SlabConstructionType
            'SlabConstructionType = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabConstructionType", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabConstructionType keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA = Split(stringArray(1), ":")
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab construction type value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 1 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab construction type value: " + arrayA(0) + "  is out of range (0-Solid  1-PrecastComposite).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Kept with slabtype for the precast topping test after SlabDepth.
            SlabConstructionType = CLng(arrayA(0))

            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Slab plank thickness
            'Slab plank thickness  = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabPlankThickness", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabPlankThickness keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab plank thickness value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' A new FrmSlabDetials is built only to read the limits of its PlankThickness control,
            ' so the file meets the same bounds as that dialog. The form is disposed on both the
            ' failing and the passing path, leaving no hidden form behind.
            SlabDetailsForm = New FrmSlabDetials(FVS, PD)
            If CDbl(stringArray(1)) < CDbl(SlabDetailsForm.PlankThickness.Minimum) Or CDbl(stringArray(1)) > CDbl(SlabDetailsForm.PlankThickness.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab plank thickness value: " + stringArray(1) + "  is out of range (" + SlabDetailsForm.PlankThickness.Minimum + "-" + SlabDetailsForm.PlankThickness.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                SlabDetailsForm.Dispose()
                SlabDetailsForm = Nothing
                Exit Sub
            End If
            SlabDetailsForm.Dispose()
            SlabDetailsForm = Nothing

            ' Kept locally only for the topping test. FVS.FVSSlabDetails.PlankThickness is
            ' assigned from the same line in the second pass.
            Dim plankthickness As Double = CDbl(stringArray(1))

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Slab plank weight
            'Slab plank weight  = Value
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabPlankWeight", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabPlankWeight keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab plank weight value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' A fresh form is built again for each field checked against it, here for the
            ' PlankWeight limits. The weight is checked but not kept during this pass.
            SlabDetailsForm = New FrmSlabDetials(FVS, PD)
            If CDbl(stringArray(1)) < CDbl(SlabDetailsForm.PlankWeight.Minimum) Or CDbl(stringArray(1)) > CDbl(SlabDetailsForm.PlankWeight.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab plank weight value: " + stringArray(1) + "  is out of range (" + SlabDetailsForm.PlankWeight.Minimum + "-" + SlabDetailsForm.PlankWeight.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                SlabDetailsForm.Dispose()
                SlabDetailsForm = Nothing
                Exit Sub
            End If
            SlabDetailsForm.Dispose()
            SlabDetailsForm = Nothing
            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Slab depth 
            'Slab depth = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabDepth", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabDepth keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab depth value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' Slab depth is held to RalderixTextbox1 of FrmSlabDetials. That is not the main
            ' form's RalderixTextbox1, which limits the X bay count.
            SlabDetailsForm = New FrmSlabDetials(FVS, PD)
            If CDbl(stringArray(1)) < CDbl(SlabDetailsForm.RalderixTextbox1.Minimum) Or CDbl(stringArray(1)) > CDbl(SlabDetailsForm.RalderixTextbox1.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab depth value: " + stringArray(1) + "  is out of range (" + SlabDetailsForm.RalderixTextbox1.Minimum + "-" + SlabDetailsForm.RalderixTextbox1.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                SlabDetailsForm.Dispose()
                SlabDetailsForm = Nothing
                Exit Sub
            End If
            SlabDetailsForm.Dispose()
            SlabDetailsForm = Nothing

            Dim slabDepth As Double = CDbl(stringArray(1))

            '------------------------------------------------------------------------------------------------------------------------
            If slabtype = 1 And SlabConstructionType = 1 And slabDepth - plankthickness < 50 Then
                FileStr.Close()
                MsgBox("The imported file provides insufficient insitu concrete above the precast unit for valid vibration analysis." + vbCrLf + "The pre-import data will be retained.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Slab dynamic inertia is calculated
            'Slab dynamic inertia is calculated = Value'
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SlabCalculateDynamicInertia", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabCalculateDynamicInertia keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            stringArray(1) = Trim(stringArray(1))
            ' Same True/False rule as the other flags, which the second pass relies on when it
            ' maps each non-False value to True.
            If Not (StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Or StrComp(stringArray(1), "True", CompareMethod.Text) = 0) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab dynamic inertia is calculated value should be True or False.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Slab dynamic inertia (Is)(m4/m)
            'Slab dynamic inertia (Is)(m4/m) = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The expected keyword is spelt SlabDynamicIneria, and files are matched against that
            ' exact spelling, ignoring case.
            If StrComp(Trim(stringArray(0)), "SlabDynamicIneria", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SlabDynamicIneria keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab dynamic inertia value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' The inertia value is range-checked against RalderixTextbox2 of FrmSlabDetials even
            ' when the calculate flag is True, because the second pass stores both values.
            SlabDetailsForm = New FrmSlabDetials(FVS, PD)
            If CDbl(stringArray(1)) < CDbl(SlabDetailsForm.RalderixTextbox2.Minimum) Or CDbl(stringArray(1)) > CDbl(SlabDetailsForm.RalderixTextbox2.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Slab dynamic inertia value: " + stringArray(1) + "  is out of range (" + SlabDetailsForm.RalderixTextbox2.Minimum + "-" + SlabDetailsForm.RalderixTextbox2.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                SlabDetailsForm.Dispose()
                SlabDetailsForm = Nothing
                Exit Sub
            End If
            SlabDetailsForm.Dispose()
            SlabDetailsForm = Nothing

            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Loading details ceilings, services and finishes
            'Loading details ceilings, services and finishes = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "LoadingDetailsCeilingServicesFinishes", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": LoadingDetailsCeilingServicesFinishes keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Loading details ceilings, services and finishes value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            ' FrmLoadings is built from FVS only to read one limit box, then disposed. The three
            ' loading values use its RalderixTextbox1, 2 and 3, in that order.
            LoadingsForm = New FrmLoadings(FVS)
            If CDbl(stringArray(1)) < CDbl(LoadingsForm.RalderixTextbox1.Minimum) Or CDbl(stringArray(1)) > CDbl(LoadingsForm.RalderixTextbox1.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Loading details ceilings, services and finishes value: " + stringArray(1) + "  is out of range (" + LoadingsForm.RalderixTextbox1.Minimum + "-" + LoadingsForm.RalderixTextbox1.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                LoadingsForm.Dispose()
                LoadingsForm = Nothing
                Exit Sub
            End If
            LoadingsForm.Dispose()
            LoadingsForm = Nothing

            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Loading details Imposed Load Occupation
            'Loading details Imposed Load Occupation = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "LoadingDetailsImposedLoadOccupation", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": LoadingDetailsImposedLoadOccupation keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Loading details imposed load occupation value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LoadingsForm = New FrmLoadings(FVS)
            If CDbl(stringArray(1)) < CDbl(LoadingsForm.RalderixTextbox2.Minimum) Or CDbl(stringArray(1)) > CDbl(LoadingsForm.RalderixTextbox2.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Loading details imposed load occupation value: " + stringArray(1) + "  is out of range (" + LoadingsForm.RalderixTextbox2.Minimum + "-" + LoadingsForm.RalderixTextbox2.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                LoadingsForm.Dispose()
                LoadingsForm = Nothing
                Exit Sub
            End If
            LoadingsForm.Dispose()
            LoadingsForm = Nothing

            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If


            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Loading details Imposed loads partitions
            'Loading details Imposed loads partitions = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "LoadingDetailsImposedLoadsPartitions", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": LoadingDetailsImposedLoadsPartitions keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            stringArray(1) = Trim(stringArray(1))
            If Not IsNumeric(stringArray(1)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Loading details imposed loads partitions value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            LoadingsForm = New FrmLoadings(FVS)
            If CDbl(stringArray(1)) < CDbl(LoadingsForm.RalderixTextbox3.Minimum) Or CDbl(stringArray(1)) > CDbl(LoadingsForm.RalderixTextbox3.Maximum) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Loading details imposed loads partitions value: " + stringArray(1) + "  is out of range (" + LoadingsForm.RalderixTextbox3.Minimum + "-" + LoadingsForm.RalderixTextbox3.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                LoadingsForm.Dispose()
                LoadingsForm = Nothing
                Exit Sub
            End If
            LoadingsForm.Dispose()
            LoadingsForm = Nothing

            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Damping ratio selected index
            'Damping ratio selected index = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "DampingRatioSelection", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": DampingRatioSelection keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Only the number before ':' counts. Its range of 0 to 2 matches the three damping
            ' presets and the three items read from RalderixComboBox7.
            arrayA = Split(stringArray(1), ":")
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Damping ratio selected index value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 2 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Damping ratio selected index value: " + arrayA(0) + "  is out of range (0-Bare floors or low level furnish  1-Fully fitted out floors, normal use  2-Partitions interrupt mode of vibration).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            If VersionIsFrom(1, 0, 1, 13, CInt(versionMajor), CInt(versionMinor), CInt(versionBuild), CInt(versionRevision)) Then
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Line
                'Damping ratio = Value
                LineNumber = LineNumber + 1
                ' Only a file for which VersionIsFrom(1, 0, 1, 13, ...) is true has this explicit
                ' DampingRatio line after the selection index. The second pass makes the same test
                ' before reading it, so an older file keeps the preset ratio chosen by the index.
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "DampingRatio", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": DampingRatio keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": Damping ratio value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                ' The damping ratio is held to the same limits as the on-screen RalderixTextbox6 box.
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox6.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox6.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": Damping ratio value: " + stringArray(1) + "  is out of range (" + RalderixTextbox6.Minimum + "-" + RalderixTextbox6.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Weighting ratio selected index
            'Weighting ratio selected index = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "FrequencyWeightingFactorSelection", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": FrequencyWeightingFactorSelection keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA = Split(stringArray(1), ":")
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Frequency weighting factor selected index value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' The range 0 to 2 matches the three items of RalderixComboBox8 that the second pass
            ' reads with this index.
            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 2 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Frequency weighting factor selected index value: " + arrayA(0) + "  is out of range (0-Critical areas (e.g. operating theatres) 1-General areas (e.g. offices) 2-Circulation spaces & workshops).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Axis selected index
            'Axis selected index = Value
            LineNumber = LineNumber + 1
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")

            If stringArray.GetLength(0) < 2 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            If StrComp(Trim(stringArray(0)), "SelectedAxis", CompareMethod.Text) <> 0 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": SelectedAxis keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA = Split(stringArray(1), ":")
            If arrayA.GetLength(0) < 1 Then
                FileStr.Close()
                MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            arrayA(0) = Trim(arrayA(0))
            If Not IsNumeric(arrayA(0)) Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Axis selected index value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            ' Only 0 and 1 are allowed, and they index RalderixComboBox9 in the second pass.
            If CLng(arrayA(0)) < 0 Or CLng(arrayA(0)) > 1 Then
                FileStr.Close()
                MsgBox("Line " + CStr(LineNumber) + ": Axis selected index value: " + arrayA(0) + "  is out of range (0-Z  1-X,Y).", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Check of end of file
            If FileStr.Peek < 0 Then
                FileStr.Close()
                MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                Exit Sub
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Column Span
            'Column(0)Span = Value 'Repeats for each span
            For i = 1 To numberofbaysX
                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                ' Each X bay supplies six lines in a fixed order: Span, Depth, TopSectionName,
                ' BottomSectionName, CalculateDeflection and Deflection, numbered from Column(0).
                ' With two bays the twelve lines run from Column(0)Span to Column(1)Deflection. A
                ' line out of order fails at its keyword test.
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' The expected keyword is built from i - 1 and compared ignoring case.
                ' "column(0)span" matches, but "Column( 0 )Span" does not, because only the outer
                ' spaces are trimmed.
                If StrComp(Trim(stringArray(0)), "Column(" + CStr(i - 1) + ")Span", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Span keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Span value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' Check if the values are within the specified limits
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox3.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox3.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": Column(" + CStr(i - 1) + ")Span value: " + stringArray(1) + "  is out of range (" + RalderixTextbox3.Minimum + "-" + RalderixTextbox3.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Column(" + CStr(i - 1) + ")Depth", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Depth keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Depth value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' Check if the values are within the specified limits
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox5.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox5.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": Column(" + CStr(i - 1) + ")Depth value: " + stringArray(1) + "  is out of range (" + RalderixTextbox5.Minimum + "-" + RalderixTextbox5.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Column(" + CStr(i - 1) + ")TopSectionName", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")TopSectionName keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                ' A section name is rejected when SM.IndexByName returns a value below zero. The
                ' second pass reuses the index from the same name and picks SM or SM.UC by the
                ' name's first two letters.
                If SM.IndexByName(stringArray(1)) < 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Invalid Column(" + CStr(i - 1) + ")TopSectionName value.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Column(" + CStr(i - 1) + ")BottomSectionName", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")BottomSectionName keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If SM.IndexByName(stringArray(1)) < 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Invalid Column(" + CStr(i - 1) + ")BottomSectionName value.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Column(" + CStr(i - 1) + ")CalculateDeflection", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")CalculateDeflection keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                stringArray(1) = Trim(stringArray(1))
                If Not (StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Or StrComp(stringArray(1), "True", CompareMethod.Text) = 0) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")CalculateDeflection value should be True or False.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Column(" + CStr(i - 1) + ")Deflection", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Deflection keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Deflection value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' Check if the values are within the specified limits
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox4.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox4.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Column(" + CStr(i - 1) + ")Deflection value: " + stringArray(1) + "  is out of range (" + RalderixTextbox4.Minimum + "-" + RalderixTextbox4.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


            Next
            '------------------------------------------------------------------------------------------------------------------------
            ' Line : Row Span
            'Row(0)Span = Value 'Repeats for each span
            Do
                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                ' The lines after the last column block are skipped until one whose trimmed
                ' keyword is Row(0)Span. Each skipped line still needs an '=', and reaching the
                ' end of the file during the search stops the load. The matching line stays in
                ' stringArray for the first row.
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Row(0)Span", CompareMethod.Text) = 0 Then
                    Exit Do
                End If

                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

            Loop
            For i = 1 To numberofbaysY
                ' For the first row, the Row(0)Span line found by the search loop is reused. Only
                ' rows after it read their span line here.
                If i > 1 Then
                    ' Read the line from the file
                    FileLine = FileStr.ReadLine()
                    LineNumber = LineNumber + 1
                    stringArray = Split(FileLine, "=")

                    If stringArray.GetLength(0) < 2 Then
                        FileStr.Close()
                        MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                        Exit Sub
                    End If
                End If

                ' Rows use the same six-line block as columns, with keywords built from i - 1, so
                ' the second row must be Row(1).
                If StrComp(Trim(stringArray(0)), "Row(" + CStr(i - 1) + ")Span", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Span keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Span value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' Check if the values are within the specified limits
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox3.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox3.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Span value: " + stringArray(1) + "  is out of range (" + RalderixTextbox3.Minimum + "-" + RalderixTextbox3.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Row(" + CStr(i - 1) + ")Depth", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Depth keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Depth value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' Check if the values are within the specified limits
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox5.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox5.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Depth value: " + stringArray(1) + "  is out of range (" + RalderixTextbox5.Minimum + "-" + RalderixTextbox5.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Row(" + CStr(i - 1) + ")TopSectionName", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")TopSectionName keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If SM.IndexByName(stringArray(1)) < 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Invalid Row(" + CStr(i - 1) + ")TopSectionName value.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Row(" + CStr(i - 1) + ")BottomSectionName", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")BottomSectionName keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If SM.IndexByName(stringArray(1)) < 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Invalid Row(" + CStr(i - 1) + ")BottomSectionName value.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Row(" + CStr(i - 1) + ")CalculateDeflection", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")CalculateDeflection keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                stringArray(1) = Trim(stringArray(1))
                If Not (StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Or StrComp(stringArray(1), "True", CompareMethod.Text) = 0) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")CalculateDeflection value should be True or False.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If


                ' Read the line from the file
                FileLine = FileStr.ReadLine()
                LineNumber = LineNumber + 1
                stringArray = Split(FileLine, "=")

                If stringArray.GetLength(0) < 2 Then
                    FileStr.Close()
                    MsgBox("Invalid line " + CStr(LineNumber) + " format or file is corrupted.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                If StrComp(Trim(stringArray(0)), "Row(" + CStr(i - 1) + ")Deflection", CompareMethod.Text) <> 0 Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Deflection keyword not found.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                stringArray(1) = Trim(stringArray(1))
                If Not IsNumeric(stringArray(1)) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Deflection value is not numeric.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                ' Check if the values are within the specified limits
                If CDbl(stringArray(1)) < CDbl(RalderixTextbox4.Minimum) Or CDbl(stringArray(1)) > CDbl(RalderixTextbox4.Maximum) Then
                    FileStr.Close()
                    MsgBox("Line " + CStr(LineNumber) + ": " + "Row(" + CStr(i - 1) + ")Deflection value: " + stringArray(1) + "  is out of range (" + RalderixTextbox4.Minimum + "-" + RalderixTextbox4.Maximum + ").", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If

                '------------------------------------------------------------------------------------------------------------------------
                ' Check of end of file
                If i < numberofbaysY And FileStr.Peek < 0 Then
                    FileStr.Close()
                    MsgBox("Unexpected end of file.", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                    Exit Sub
                End If
                '------------------------------------------------------------------------------------------------------------------------

            Next

        End Using

        ' Second pass: the file is reopened from the start and its values are assigned. Every line
        ' has already been checked, so this block indexes stringArray(1) and converts values
        ' without further tests. Any change to the line order must be made in both passes.
        Using FileStr As New StreamReader(FileName)

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 1 : Identification
            'Floor Vibrations Software Data File
            FileLine = FileStr.ReadLine()
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 2 : Version
            'Version = 1.0.1.3
            FileLine = FileStr.ReadLine()
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 3 : Company
            'Company = Value
            FileLine = FileStr.ReadLine()
            ' Stored as typed: all that follows the "= " that Save writes after the keyword,
            ' without Trim, unlike the numeric fields.
            Project.Company = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 4 : Client
            'Client = Value
            FileLine = FileStr.ReadLine()
            ' Same as Company.
            Project.Client = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 5 : Project
            'Project = Value
            FileLine = FileStr.ReadLine()
            ' Mid starts two characters after the first '='. For "Project = Tower B" the '=' is at
            ' position 9, so the value taken from position 11 is "Tower B".
            Project.Project = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 6 : FloorRef
            'FloorRef=First Floor
            FileLine = FileStr.ReadLine()
            Project.FloorRef = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 7 : JobNumber
            'JobNumber = Value
            FileLine = FileStr.ReadLine()
            ' Because the value runs from the first '=' to the end of the line, a job number that
            ' contains '=' keeps it. The numeric fields below keep only the text up to a second
            ' '='.
            Project.JobNumber = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 8 : Engineer
            'Engineer = Value
            FileLine = FileStr.ReadLine()
            Project.Engineer = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 9 : Revision
            'Revision = Value
            FileLine = FileStr.ReadLine()
            Project.Revision = Mid(FileLine, InStr(FileLine, "=") + 2)
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 10 : Number Of Bays X
            'Number Of Bays X = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            ' This count came from the same line that bounded the first pass's column loop, so the
            ' local numberofbaysX and the FVS value agree.
            FVS.FVSNumberofBaysX = CLng(Trim(stringArray(1)))
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 11 : Number Of Bays y
            'Number Of Bays y = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            FVS.FVSNumberofBaysY = CLng(Trim(stringArray(1)))
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 12 : Beam Type
            'Beam Type = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            ' Only the part before ':' is converted, as in the check. "1 : text" gives BeamType 1.
            FVS.FVSBeamArrangements.BeamType = CInt(arrayA(0))
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 13 : Beam is composite
            'Beam is composite = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            If StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Then
                FVS.FVSBeamArrangements.Composite = False
            Else
                FVS.FVSBeamArrangements.Composite = True
            End If
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 14 : Number of secondary beams
            'Number of secondary beams = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            ' The value is converted with CLng, so "2.4" is stored as 2, the same value the range
            ' check tested.
            FVS.FVSBeamArrangements.SecondaryBeamArrangement = CLng(stringArray(1))
            '------------------------------------------------------------------------------------------------------------------------
            ' Line 15 : Secondary beam is continuous over support
            'Secondary beam is continuous over support = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            If StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Then
                FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = False
            Else
                FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = True
            End If

            '------------------------------------------------------------------------------------------------------------------------
            ' Line 16 : Primary beams supporting cladding
            'Primary beams supporting cladding = Value
            If VersionIsFrom(1, 0, 1, 12, CInt(versionMajor), CInt(versionMinor), CInt(versionBuild), CInt(versionRevision)) Then
                ' Same VersionIsFrom test as in the first pass, so this line is read only where it
                ' was checked.
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                If StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Then
                    FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = False
                Else
                    FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = True
                End If
            Else
                ' A file without the cladding line loads with the flag set to False instead of
                ' keeping the previous model's value.
                FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = False
            End If

            '------------------------------------------------------------------------------------------------------------------------
            'Slab type = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            FVS.FVSSlabDetails.SlabType = CLng(arrayA(0))

            '------------------------------------------------------------------------------------------------------------------------
            'SlabProfile = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            ' FoundIndex is not negative here, because the same trimmed name passed the
            ' IndexByName test during checking. The With block copies eleven values at that index
            ' into DeckProfile, its Name among them.
            FoundIndex = PD.IndexByName(stringArray(1))
            With FVS.FVSSlabDetails.DeckProfile
                .ap = PD.ap(FoundIndex)
                .hp = PD.hp(FoundIndex)
                .Ixp = PD.Ixp(FoundIndex)
                .Name = PD.ProfileName(FoundIndex)
                .st = PD.st(FoundIndex)
                .tn = PD.tn(FoundIndex)
                .VoidArea = PD.VoidArea(FoundIndex)
                .wcr = PD.wcr(FoundIndex)
                .wt = PD.wt(FoundIndex)
                .wtr = PD.wtr(FoundIndex)
                .yp = PD.yp(FoundIndex)
            End With
            '------------------------------------------------------------------------------------------------------------------------
            'SlabConcreteType = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            FVS.FVSSlabDetails.ConcreteType = CLng(arrayA(0))
            '------------------------------------------------------------------------------------------------------------------------
            'SlabConstructionType = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            FVS.FVSSlabDetails.ConstructionType = CLng(arrayA(0))
            '------------------------------------------------------------------------------------------------------------------------
            'Slab plank thickness  = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            ' Plank thickness and weight are stored for every slab type and construction type, not
            ' only the precast case tested earlier.
            FVS.FVSSlabDetails.PlankThickness = CDbl(stringArray(1))

            '------------------------------------------------------------------------------------------------------------------------
            'Slab plank weight  = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            FVS.FVSSlabDetails.PlankWeight = CDbl(stringArray(1))

            '------------------------------------------------------------------------------------------------------------------------
            'Slab depth = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            FVS.FVSSlabDetails.SlabDepth = CDbl(stringArray(1))
            '------------------------------------------------------------------------------------------------------------------------
            'Slab dynamic inertia is calculated = Value'
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            If StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Then
                FVS.FVSSlabDetails.CalculateDynamicInertia = False
            Else
                FVS.FVSSlabDetails.CalculateDynamicInertia = True
            End If
            '------------------------------------------------------------------------------------------------------------------------
            'Slab dynamic inertia (Is)(m4/m) = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            ' The inertia value is stored even when CalculateDynamicInertia is True. Both the flag
            ' and the value go into FVS exactly as read.
            FVS.FVSSlabDetails.DynamicInertia = CDbl(stringArray(1))
            '------------------------------------------------------------------------------------------------------------------------
            'Loading details ceilings, services and finishes = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            FVS.FVSLoadings.CeilingServicesFinishes = CDbl(stringArray(1))
            '------------------------------------------------------------------------------------------------------------------------
            'Loading details Imposed Load Occupation = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            FVS.FVSLoadings.ImposedLoadOccupation = CDbl(stringArray(1))
            '------------------------------------------------------------------------------------------------------------------------
            'Loading details Imposed loads partitions = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            stringArray(1) = Trim(stringArray(1))
            FVS.FVSLoadings.ImposedLoadsPartitions = CDbl(stringArray(1))
            '------------------------------------------------------------------------------------------------------------------------
            'Damping ratio selected index = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            Dim DampingRatioSelectedIndex As Long
            ' This index was limited to 0 to 2 during checking. It is used both as a combo box
            ' item index and to choose the preset ratio below.
            DampingRatioSelectedIndex = CLng(arrayA(0))
            ' The index from the file is used directly as an item index into RalderixComboBox7. The
            ' order of that combo box's items therefore decides what each saved index means, and
            ' reordering them changes how existing files load. The range 0 to 2 was checked
            ' earlier.
            FVS.FVSDesignCriteria.DampingRatioDescription = RalderixComboBox7.Items(CInt(DampingRatioSelectedIndex)).ToString()

            ' The presets by index are 0 for 1.1, 1 for 3, and otherwise 4.5. After the range
            ' check, "otherwise" can only be index 2.
            If DampingRatioSelectedIndex = 0 Then
                FVS.FVSDesignCriteria.DampingRatio = 1.1
            ElseIf DampingRatioSelectedIndex = 1 Then
                FVS.FVSDesignCriteria.DampingRatio = 3
            Else
                FVS.FVSDesignCriteria.DampingRatio = 4.5
            End If
            '------------------------------------------------------------------------------------------------------------------------
            If VersionIsFrom(1, 0, 1, 13, CInt(versionMajor), CInt(versionMinor), CInt(versionBuild), CInt(versionRevision)) Then
                'Damping ratio = Value
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                ' This replaces the preset set just above. It was already checked against the
                ' RalderixTextbox6 limits when the file was checked.
                FVS.FVSDesignCriteria.DampingRatio = CDbl(stringArray(1))
            End If
            '------------------------------------------------------------------------------------------------------------------------
            'Weighting ratio selected index = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            Dim frequencyWeightingFactorSelectedIndex As Long
            ' Checked to be 0 to 2 during the first pass before it is used as an item index.
            frequencyWeightingFactorSelectedIndex = CLng(arrayA(0))
            ' Same rule as for damping: the item order of RalderixComboBox8 gives meaning to the saved
            ' index, which was checked to be 0 to 2.
            FVS.FVSDesignCriteria.WeightingRatioDescription = RalderixComboBox8.Items(CInt(frequencyWeightingFactorSelectedIndex)).ToString()

            '------------------------------------------------------------------------------------------------------------------------
            'Axis selected index = Value
            FileLine = FileStr.ReadLine()
            stringArray = Split(FileLine, "=")
            arrayA = Split(stringArray(1), ":")
            arrayA(0) = Trim(arrayA(0))
            ' Only 0 or 1 can arrive here. Index 0 takes RalderixComboBox9's first item and 1 its
            ' second.
            Dim AxisSelectedIndex As Long = CLng(arrayA(0))
            ' The axis index indexes RalderixComboBox9, whose first two items must stay in the order Z,
            ' then X,Y to match the 0 and 1 codes.
            FVS.FVSDesignCriteria.Axis = RalderixComboBox9.Items(CInt(AxisSelectedIndex)).ToString()
            '------------------------------------------------------------------------------------------------------------------------
            'Column(0)Span = Value 'Repeats for each span
            For i = 1 To numberofbaysX
                ' Columns are written at FVS.FVSColumn(i - 1), so a file with three X bays fills
                ' indexes 0 to 2. The keywords are not read again here, so the lines must come in
                ' the order the first pass checked.
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                FVS.FVSColumn(i - 1).Span = CDbl(stringArray(1))
                '------------------------------------------------------------------------------------------------------------------------
                'Column(0)Depth = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                FVS.FVSColumn(i - 1).Depth = CDbl(stringArray(1))
                '------------------------------------------------------------------------------------------------------------------------
                'Column(0)TopSectionName = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                FoundIndex = CLng(SM.IndexByName(stringArray(1)))
                ' The section family is chosen by the name's first two letters, compared without
                ' regard to case. Names starting with "UB" look up SM(FoundIndex); any other name
                ' looks up SM.UC(FoundIndex). Both use the same index from SM.IndexByName.
                ' SectionType follows the same rule, so every name that does not start with UB is
                ' recorded as UC.
                If StrComp(Microsoft.VisualBasic.Mid(stringArray(1), 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS.FVSColumn(i - 1).SectionTop.Advanced = SM(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSColumn(i - 1).SectionTop.b = SM(CInt(FoundIndex)).Width
                    FVS.FVSColumn(i - 1).SectionTop.h = SM(CInt(FoundIndex)).Depth
                    FVS.FVSColumn(i - 1).SectionTop.root = SM(CInt(FoundIndex)).RootRadius
                    FVS.FVSColumn(i - 1).SectionTop.tflange = SM(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSColumn(i - 1).SectionTop.tweb = SM(CInt(FoundIndex)).WebThickness
                    FVS.FVSColumn(i - 1).SectionTop.SectionName = stringArray(1)
                    FVS.FVSColumn(i - 1).SectionTop.SectionType = "UB"
                Else
                    FVS.FVSColumn(i - 1).SectionTop.Advanced = SM.UC(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSColumn(i - 1).SectionTop.b = SM.UC(CInt(FoundIndex)).Width
                    FVS.FVSColumn(i - 1).SectionTop.h = SM.UC(CInt(FoundIndex)).Depth
                    FVS.FVSColumn(i - 1).SectionTop.root = SM.UC(CInt(FoundIndex)).RootRadius
                    FVS.FVSColumn(i - 1).SectionTop.tflange = SM.UC(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSColumn(i - 1).SectionTop.tweb = SM.UC(CInt(FoundIndex)).WebThickness
                    FVS.FVSColumn(i - 1).SectionTop.SectionName = stringArray(1)
                    FVS.FVSColumn(i - 1).SectionTop.SectionType = "UC"
                End If
                'Column(0)BottomSectionName = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                ' Top and bottom names are classified separately, so one column may carry a UB top
                ' section and a UC bottom section.
                FoundIndex = CLng(SM.IndexByName(stringArray(1)))
                If StrComp(Microsoft.VisualBasic.Mid(stringArray(1), 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS.FVSColumn(i - 1).SectionBot.Advanced = SM(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSColumn(i - 1).SectionBot.b = SM(CInt(FoundIndex)).Width
                    FVS.FVSColumn(i - 1).SectionBot.h = SM(CInt(FoundIndex)).Depth
                    FVS.FVSColumn(i - 1).SectionBot.root = SM(CInt(FoundIndex)).RootRadius
                    FVS.FVSColumn(i - 1).SectionBot.tflange = SM(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSColumn(i - 1).SectionBot.tweb = SM(CInt(FoundIndex)).WebThickness
                    FVS.FVSColumn(i - 1).SectionBot.SectionName = stringArray(1)
                    FVS.FVSColumn(i - 1).SectionBot.SectionType = "UB"
                Else
                    FVS.FVSColumn(i - 1).SectionBot.Advanced = SM.UC(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSColumn(i - 1).SectionBot.b = SM.UC(CInt(FoundIndex)).Width
                    FVS.FVSColumn(i - 1).SectionBot.h = SM.UC(CInt(FoundIndex)).Depth
                    FVS.FVSColumn(i - 1).SectionBot.root = SM.UC(CInt(FoundIndex)).RootRadius
                    FVS.FVSColumn(i - 1).SectionBot.tflange = SM.UC(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSColumn(i - 1).SectionBot.tweb = SM.UC(CInt(FoundIndex)).WebThickness
                    FVS.FVSColumn(i - 1).SectionBot.SectionName = stringArray(1)
                    FVS.FVSColumn(i - 1).SectionBot.SectionType = "UC"
                End If
                'Column(0)CalculateDeflection = Value
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                ' Only False, in any case, gives False. Every other value, which the first pass
                ' limited to True, gives True.
                If StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Then
                    FVS.FVSColumn(i - 1).CalculateDeflection = False
                Else
                    FVS.FVSColumn(i - 1).CalculateDeflection = True
                End If
                '------------------------------------------------------------------------------------------------------------------------
                'Column(0)Deflection = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                ' FVS holds the file value divided by 1000, so 12.5 in the file is stored as
                ' 0.0125. The RalderixTextbox4 range test applied to the file value, before this
                ' division.
                FVS.FVSColumn(i - 1).Deflection = CDbl(stringArray(1)) / 1000
            Next
            '------------------------------------------------------------------------------------------------------------------------
            'Row(0)Span = Value 'Repeats for each span
            Do
                ' Same skip as in the first pass: lines are read until the trimmed keyword is
                ' Row(0)Span, and that line stays in stringArray for the first row.
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
            Loop While StrComp(Trim(stringArray(0)), "Row(0)Span", CompareMethod.Text) <> 0
            For i = 1 To numberofbaysY
                ' As in the first pass, row 0 takes its span from the line the skip loop stopped
                ' on.
                If i > 1 Then
                    FileLine = FileStr.ReadLine()
                    stringArray = Split(FileLine, "=")
                End If
                stringArray(1) = Trim(stringArray(1))
                ' FVS.FVSRow(i - 1) receives row i's values, so three rows fill indexes 0 to 2.
                FVS.FVSRow(i - 1).Span = CDbl(stringArray(1))
                '------------------------------------------------------------------------------------------------------------------------
                'Row(0)Depth = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                FVS.FVSRow(i - 1).Depth = CDbl(stringArray(1))
                '------------------------------------------------------------------------------------------------------------------------
                'Row(0)TopSectionName = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                FoundIndex = CLng(SM.IndexByName(stringArray(1)))
                If StrComp(Microsoft.VisualBasic.Mid(stringArray(1), 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS.FVSRow(i - 1).SectionTop.Advanced = SM(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSRow(i - 1).SectionTop.b = SM(CInt(FoundIndex)).Width
                    FVS.FVSRow(i - 1).SectionTop.h = SM(CInt(FoundIndex)).Depth
                    FVS.FVSRow(i - 1).SectionTop.root = SM(CInt(FoundIndex)).RootRadius
                    FVS.FVSRow(i - 1).SectionTop.tflange = SM(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSRow(i - 1).SectionTop.tweb = SM(CInt(FoundIndex)).WebThickness
                    FVS.FVSRow(i - 1).SectionTop.SectionName = stringArray(1)
                    FVS.FVSRow(i - 1).SectionTop.SectionType = "UB"
                Else
                    FVS.FVSRow(i - 1).SectionTop.Advanced = SM.UC(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSRow(i - 1).SectionTop.b = SM.UC(CInt(FoundIndex)).Width
                    FVS.FVSRow(i - 1).SectionTop.h = SM.UC(CInt(FoundIndex)).Depth
                    FVS.FVSRow(i - 1).SectionTop.root = SM.UC(CInt(FoundIndex)).RootRadius
                    FVS.FVSRow(i - 1).SectionTop.tflange = SM.UC(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSRow(i - 1).SectionTop.tweb = SM.UC(CInt(FoundIndex)).WebThickness
                    FVS.FVSRow(i - 1).SectionTop.SectionName = stringArray(1)
                    FVS.FVSRow(i - 1).SectionTop.SectionType = "UC"
                End If
                '------------------------------------------------------------------------------------------------------------------------
                'Row(0)BottomSectionName = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                FoundIndex = CLng(SM.IndexByName(stringArray(1)))
                If StrComp(Microsoft.VisualBasic.Mid(stringArray(1), 1, 2), "UB", CompareMethod.Text) = 0 Then
                    FVS.FVSRow(i - 1).SectionBot.Advanced = SM(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSRow(i - 1).SectionBot.b = SM(CInt(FoundIndex)).Width
                    FVS.FVSRow(i - 1).SectionBot.h = SM(CInt(FoundIndex)).Depth
                    FVS.FVSRow(i - 1).SectionBot.root = SM(CInt(FoundIndex)).RootRadius
                    FVS.FVSRow(i - 1).SectionBot.tflange = SM(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSRow(i - 1).SectionBot.tweb = SM(CInt(FoundIndex)).WebThickness
                    FVS.FVSRow(i - 1).SectionBot.SectionName = stringArray(1)
                    FVS.FVSRow(i - 1).SectionBot.SectionType = "UB"
                Else
                    FVS.FVSRow(i - 1).SectionBot.Advanced = SM.UC(CInt(FoundIndex)).AdvancedSection
                    FVS.FVSRow(i - 1).SectionBot.b = SM.UC(CInt(FoundIndex)).Width
                    FVS.FVSRow(i - 1).SectionBot.h = SM.UC(CInt(FoundIndex)).Depth
                    FVS.FVSRow(i - 1).SectionBot.root = SM.UC(CInt(FoundIndex)).RootRadius
                    FVS.FVSRow(i - 1).SectionBot.tflange = SM.UC(CInt(FoundIndex)).FlangeThickness
                    FVS.FVSRow(i - 1).SectionBot.tweb = SM.UC(CInt(FoundIndex)).WebThickness
                    FVS.FVSRow(i - 1).SectionBot.SectionName = stringArray(1)
                    FVS.FVSRow(i - 1).SectionBot.SectionType = "UC"
                End If
                '------------------------------------------------------------------------------------------------------------------------
                'Row(0)CalculateDeflection = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                If StrComp(stringArray(1), "False", CompareMethod.Text) = 0 Then
                    FVS.FVSRow(i - 1).CalculateDeflection = False
                Else
                    FVS.FVSRow(i - 1).CalculateDeflection = True
                End If

                '------------------------------------------------------------------------------------------------------------------------
                'Row(0)Deflection = Value 
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                stringArray(1) = Trim(stringArray(1))
                ' Row deflection is divided by 1000, the same as for columns, so 8 in the file is
                ' stored as 0.008.
                FVS.FVSRow(i - 1).Deflection = CDbl(stringArray(1)) / 1000
            Next


            '------------------------------------------------------------------------------------------------------------------------

            FVS.DesignCode = FVSMain.DesignCodes.BS

            ' An optional design-code line may follow the last row. DesignCode stays BS unless
            ' more text follows. If that line holds a number before ':' after its '=', that number is used.
            If FileStr.Peek > 0 Then
                ' This line was not part of the checks. A line without '=', or with a non-numeric
                ' value before ':', is passed over and DesignCode stays BS.
                FileLine = FileStr.ReadLine()
                stringArray = Split(FileLine, "=")
                If stringArray.GetLength(0) >= 2 Then
                    arrayA = Split(stringArray(1), ":")
                    arrayA(0) = Trim(arrayA(0))
                    If IsNumeric(arrayA(0)) Then
                        FVS.DesignCode = CLng(arrayA(0))
                    End If
                End If
            End If

            ' Closing here releases the file before the interface is rebuilt. End Using then
            ' disposes the already closed reader.
            FileStr.Close()
        End Using


        ' The interface is rebuilt only after every value is in Project and FVS, because
        ' ResetInterface fills the controls from them.
        ResetInterface(FileName)

        ' When ReportEvents is set, two events are passed to eh.AddNewEvent: one before the
        ' message box and one after it, which names the file.
        If ReportEvents Then
            eh.AddNewEvent("File has been loaded successfully")
        End If

        MsgBox("File has been loaded successfully.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
        ' The flag is set only on this success path. Every earlier Exit Sub leaves it as it was.
        ImportSuccessfulFlag = True
        If ReportEvents Then
            eh.AddNewEvent("File: " + FileName + " has been loaded successfully")
        End If

    End Sub

    ''' <summary>
    ''' The interface reset that follows a load (and New, with no file name): drawing, selection,
    ''' copy mode, the controls from FVS, no unsaved changes, and the file that Save writes to.
    ''' </summary>
    Private Sub ResetInterface(ByVal FileName As String)
        FVgr = Nothing
        ' The graphics object is replaced by a new one, so no drawing or selection state from the
        ' previous model carries over.
        FVgr = New FVGraphics(20, 20)

        ' -1 here, with ClipBoardPosition below, clears the bay being edited and the copied
        ' position left from before.
        mEditingBay = -1
        mCopyBeamProperties = False


        ClipBoardPosition = -1
        RalderixAdvancedPictureBox1.Invalidate()

        ' With copy mode off, the copy button and the copy menu item are disabled so no beam
        ' properties can be pasted into the loaded model.
        ToolStripButton1.Enabled = False
        CopyBeamPropertiesToolStripMenuItem.Enabled = False
        mCopyBeamProperties = False

        ToolStripButton1.Enabled = False
        ' SetInterface runs after the drawing state is reset and, when called from LoadData, after
        ' FVS holds the loaded values.
        Call SetInterface()

        RalderixAdvancedPictureBox1.Refresh()

        ' Clearing the flag means the next load or close starts with no pending-changes question.
        UnsavedChangesFlag = False
        LastFileName = FileName
        ' Both names take the given path, so a later save writes back to the loaded file.
        SaveFileName = FileName
        ' Runs after the file names are set, so the caption reflects the new file.
        SetFormCaption()

        ' The column selection is cleared with -1 while the row selection is 0. Both are passed to
        ' FVgr before the second refresh so the drawing shows them.
        SelectedColumn = -1
        SelectedRow = 0
        FVgr.SetSelectedColumn = SelectedColumn
        FVgr.SetSelectedRow = SelectedRow
        RalderixAdvancedPictureBox1.Refresh()

        ' The point uses the same -1 and 0 as the selection just set, so the details shown match
        ' the cleared selection.
        Dim BPI As New BeamPositionInfo(BeamDirection.Y, New System.Drawing.Point(-1, 0))
        Call ShowBeamDetails(BPI)
    End Sub
End Class


#End Region
