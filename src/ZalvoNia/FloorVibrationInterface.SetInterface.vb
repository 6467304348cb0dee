' Loads and runs the main floor-vibration form, keeping its controls in step with the shared FVS
' model. On load it adds a focus handler to controls and reads the first command-line argument,
' which is either an uninstall request or a FENVAVIA or Cellbeam start mode. It then initialises
' FVS, restores the window placement, and, depending on a stored check period, asks WebUpdate for
' a newer version. Finally it fills the lists and copies the FVS values into them. After loading,
' the Validated, SelectedIndexChanged and CheckedChanged handlers write each user edit back into
' FVS and redraw the plan picture, while mBeamInterfaceSetting marks the spans when code, not the
' user, is setting controls.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports System.Math
Imports ZalvoNia.FVSMain

Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    'graphics


    Private Sub FloorVibrationInterface_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' General_Validator is added to GotFocus on the form's direct controls and on the direct
        ' children of the six group boxes; controls nested deeper inside those children get no
        ' handler. Each AddHandler sits in its own Try, so one failure does not stop the rest of
        ' the loop.
        Dim lControl As Control
        For Each lControl In Me.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each lControl In RalderixGroupBox1.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each lControl In RalderixGroupBox2.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each lControl In RalderixGroupBox3.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each lControl In RalderixGroupBox4.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next


        For Each lControl In RalderixGroupBox5.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each lControl In RalderixGroupBox6.Controls
            Try
                AddHandler lControl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        If eh IsNot Nothing Then
            ReportEvents = True
        End If

        ' Argument parsing, InitializeFVS and the window restore share one Try with an empty
        ' Catch. A failure at any step skips the steps after it in this block, but loading still
        ' carries on to the update check.
        Try
            If My.Application.CommandLineArgs.Count > 0 Then
                Dim CmdLineInputArray() As String
                If Mid(Trim(My.Application.CommandLineArgs(0).ToLower), 1, 2) = "\u" Then
                    CmdLineInputArray = Split(My.Application.CommandLineArgs(0), "=")
                    ' Without an "=" the split yields one element, so nothing happens and
                    ' StartedAs keeps its current value.
                    If CmdLineInputArray.GetLength(0) > 1 Then
                        Dim lKey As String = Trim(CmdLineInputArray(1))
                        Dim startInfo As ProcessStartInfo
                        Dim FolderPath As String
                        FolderPath = Environment.GetFolderPath(Environment.SpecialFolder.System)
                        startInfo = New ProcessStartInfo(FolderPath & "\msiexec.exe", "/x " & lKey)
                        Process.Start(startInfo)
                        ' Close and Application.Exit are followed by End, which ends the process
                        ' at once, so none of the later loading steps run after an uninstall
                        ' request.
                        Me.Close()
                        Application.Exit()
                        End
                    End If
                ElseIf Trim(My.Application.CommandLineArgs(0)) = "0" Then
                    ' "0" selects a FENVAVIA start and "1" a Cellbeam start; any other argument
                    ' leaves StartedAs unchanged, which FillInterface and SetInterface treat as
                    ' stand-alone only if that is its current value.
                    StartedAs = StartMode.FENVAVIA
                ElseIf Trim(My.Application.CommandLineArgs(0)) = "1" Then
                    StartedAs = StartMode.Cellbeam
                End If
            End If

            ' The model is initialised before any control is set from it. The flag is cleared so
            ' that the freshly loaded state does not count as an unsaved edit.
            InitializeFVS()
            UnsavedChangesFlag = False
            'restore previous form size
            Me.Left = CInt(GetSetting(My.Application.Info.Title, "Settings", "Form1Left", Me.Left))
            ' GetSetting returns the form's current value when no key is stored, so a first run
            ' keeps the designer placement. A stored value that CInt cannot convert throws, and
            ' the enclosing Catch then skips the remaining size settings.
            Me.Top = CInt(GetSetting(My.Application.Info.Title, "Settings", "Form1Top", Me.Top))
            Me.Height = CInt(GetSetting(My.Application.Info.Title, "Settings", "Form1Height", Me.Height))
            Me.Width = CInt(GetSetting(My.Application.Info.Title, "Settings", "Form1Width", Me.Width))

        Catch ex As Exception
        End Try
        'Check if new version is available
        Dim frmuc As New frmWebUpdateCheckingSignal
        ' DoEvents lets the signal form paint before the possibly slow version lookup. Both
        ' branches below close it, at the first Close call or in the Else branch.
        frmuc.Show()
        Application.DoEvents()


        Dim Wup As New WebUpdate
        Dim Wval As Boolean
        Dim NewVersionAvailable As Boolean
        Dim lLastCheck_date As String
        Dim lLastCheck_serial_Date As Date
        Dim timeinterval As Date
        Dim vMajor As String
        Dim vMinor As String
        Dim vBuild As String
        Dim vRevision As String
        Dim vComments As String
        Dim versionaval As Boolean

        Wval = False
        NewVersionAvailable = False
        lLastCheck_date = ""
        timeinterval = Now


        ' Today's date with no time part; the saved check date is also stored date-only, so every
        ' period comparison below works in whole days.
        lLastCheck_serial_Date = DateSerial(timeinterval.Year, timeinterval.Month, timeinterval.Day)

        vMajor = ""
        vMinor = ""
        vBuild = ""
        vRevision = ""
        vComments = ""
        versionaval = False
        Wval = False
        ' Periodicity "0" checks on every start, "1" once a day, "2" once a week and "3" once a
        ' month; any other value never checks. With "2", a check on day D is repeated from day D+7
        ' onward but not on D+6.
        If Wup.VersionCheckPeriodicity = "0" Then
            Wval = True
        ElseIf Wup.VersionCheckPeriodicity = "1" Then
            ' When no date is stored, the long-past default makes the period already elapsed, so
            ' the first run checks. A stored value that IsDate rejects leaves Wval False, and no
            ' check is made.
            lLastCheck_date = GetSetting(My.Application.Info.Title, "Settings", "LastWebUpdateCheckDateTime", (DateSerial(1990, 1, 1)))
            If IsDate(lLastCheck_date) Then
                timeinterval = CDate(lLastCheck_date)
                If lLastCheck_serial_Date >= DateAdd(DateInterval.Day, 1, timeinterval) Then
                    Wval = True
                End If
            End If
        ElseIf Wup.VersionCheckPeriodicity = "2" Then
            lLastCheck_date = GetSetting(My.Application.Info.Title, "Settings", "LastWebUpdateCheckDateTime", (DateSerial(1990, 1, 1)))
            If IsDate(lLastCheck_date) Then
                timeinterval = CDate(lLastCheck_date)
                If lLastCheck_serial_Date >= DateAdd(DateInterval.Day, 7, timeinterval) Then
                    Wval = True
                End If
            End If
        ElseIf Wup.VersionCheckPeriodicity = "3" Then
            lLastCheck_date = GetSetting(My.Application.Info.Title, "Settings", "LastWebUpdateCheckDateTime", (DateSerial(1990, 1, 1)))
            If IsDate(lLastCheck_date) Then
                timeinterval = CDate(lLastCheck_date)
                If lLastCheck_serial_Date >= DateAdd(DateInterval.Month, 1, timeinterval) Then
                    Wval = True
                End If
            End If
        End If

        If Wval Then
            ' The return value says whether the lookup succeeded; the four version parts and the
            ' comments passed in are then read as its results.
            versionaval = Wup.VersionInfo(vMajor, vMinor, vBuild, vRevision, vComments)
            frmuc.Close()
            If versionaval Then
                ' Any non-numeric version part is reported as a failed check and clears
                ' versionaval, so the check date below is not saved and the next start tries
                ' again.
                If Not IsNumeric(vMajor) Or Not IsNumeric(vMinor) Or Not IsNumeric(vBuild) Or Not IsNumeric(vRevision) Then
                    MsgBox("Unable to check new version availability." & vbCrLf & _
                           "Please check your internet connection and automatic update settings.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                    versionaval = False
                ElseIf My.Application.Info.Version.Major < CLng(vMajor) Then
                    NewVersionAvailable = True
                ElseIf My.Application.Info.Version.Major = CLng(vMajor) And My.Application.Info.Version.Minor < CLng(vMinor) Then
                    NewVersionAvailable = True
                ElseIf My.Application.Info.Version.Major = CLng(vMajor) And My.Application.Info.Version.Minor = CLng(vMinor) And My.Application.Info.Version.Build < CLng(vBuild) Then
                    NewVersionAvailable = True
                ElseIf My.Application.Info.Version.Major = CLng(vMajor) And My.Application.Info.Version.Minor = CLng(vMinor) And My.Application.Info.Version.Build = CLng(vBuild) And My.Application.Info.Version.Revision < CLng(vRevision) Then
                    NewVersionAvailable = True
                End If

                If NewVersionAvailable Then
                    ' A "#" in the comment text marks a line break for the dialog.
                    vComments = Replace(vComments, "#", vbNewLine, 1, -1, CompareMethod.Text)

                    Dim v As New NewVersionAvailableForm(vMajor, vMinor, vBuild, vRevision, vComments)
                    v.ShowDialog()
                    ' Yes hands the download URL to Process.Start, which opens it with the shell's
                    ' default handler. If that throws, the URL is passed to iexplore.exe instead.
                    ' The form closes only when one of the starts succeeds; otherwise the second
                    ' error is shown and loading continues.
                    If v.DialogResult = Windows.Forms.DialogResult.Yes Then
                        Try
                            Process.Start(Wup.DownloadUpdateFromURL)
                            Me.Close()
                        Catch ex As Exception
                            Try
                                Process.Start("iexplore.exe", Wup.DownloadUpdateFromURL)
                                Me.Close()
                            Catch ex1 As Exception
                                MsgBox(ex1.Message, MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                            End Try
                        End Try

                    End If

                End If
                ' The check date is recorded only after a usable answer, and as a date with no
                ' time part, which the period tests above rely on.
                If versionaval Then
                    Try
                        SaveSetting(My.Application.Info.Title, "Settings", "LastWebUpdateCheckDateTime", DateSerial(Now.Year, Now.Month, Now.Day))

                    Catch ex As Exception
                    End Try
                End If
            Else
                ' Reached when VersionInfo reports failure; versionaval is False, so no check date
                ' is saved.
                MsgBox("Unable to check new version availability." & vbCrLf & _
                        "Please check your internet connection and automatic update settings.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End If
        Else
            frmuc.Close()
        End If


        ' FillInterface must run first. SetInterface sets SelectedIndex on lists that
        ' FillInterface fills, and it reads the BeamType that FillInterface forces for a FENVAVIA or
        ' Cellbeam start.
        FillInterface()
        SetInterface()

        ' The beam-details panel starts at a BeamPositionInfo with column -1 and row 0, the same
        ' position the bay handlers use when a count shrinks.
        ShowBeamDetails(New BeamPositionInfo(BeamDirection.Y, New System.Drawing.Point(-1, 0)))

    End Sub

    Private Sub SetInterface()
        ' Only RalderixComboBox2_SelectedIndexChanged checks this flag. The beam type and composite
        ' handlers still write back to FVS while the controls are being set from it.
        mBeamInterfaceSetting = True
        ' Bays are set first, then the beam arrangement, then the design criteria. During the beam
        ' arrangement step, the composite check box handler still writes its value back into FVS
        ' and recomputes CBSbcos.
        SetInterface_Bays()
        SetInterface_DesignType()
        SetInterface_DesignCriteria()
        mBeamInterfaceSetting = False
    End Sub
    Private Sub SetInterface_Bays()
        ' The numeric bay counts go into both Text and DefaultValue, so the two boxes start with
        ' the model's values.
        RalderixTextbox1.Text = FVS.FVSNumberofBaysX
        RalderixTextbox2.Text = FVS.FVSNumberofBaysY

        'sets the default value of the GB to what the specified planform should be
        RalderixTextbox1.DefaultValue = FVS.FVSNumberofBaysX
        RalderixTextbox2.DefaultValue = FVS.FVSNumberofBaysY

        ' Refresh redraws the plan picture straight away so it shows the new bay counts.
        RalderixAdvancedPictureBox1.Refresh()

    End Sub
    Private Sub SetInterface_DesignType()
        'Controls for Main beam arrangements
        If StartedAs = StartMode.StandAlone Then
            ' The list order from FillInterface (Cellbeam, FENVAVIA) makes the index equal the
            ' BeamType value. A non-stand-alone start has a single item, hence index 0.
            RalderixComboBox1.SelectedIndex = FVS.FVSBeamArrangements.BeamType
        Else
            RalderixComboBox1.SelectedIndex = 0
        End If
        ' The index is the enum value itself, matching the list order filled by FillInterface:
        ' none, one, then two intermediate beams.
        RalderixComboBox2.SelectedIndex = FVS.FVSBeamArrangements.SecondaryBeamArrangement
        RalderixCheckBox1.Checked = FVS.FVSBeamArrangements.Composite
        ' The secondary-beam list, its label and the composite box are usable only for CellBeam,
        ' matching what RalderixComboBox1_SelectedIndexChanged does after a user change.
        If FVS.FVSBeamArrangements.BeamType = BeamTypes.CellBeam Then
            RalderixComboBox2.Enabled = True
            RalderixLabel4.Enabled = True
            RalderixCheckBox1.Enabled = True
        Else
            RalderixComboBox2.Enabled = False
            RalderixLabel4.Enabled = False
            RalderixCheckBox1.Enabled = False
        End If
        CBSbcos.Checked = FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport
        CBPCladding.Checked = FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding
        SetBeamDetailsVisiblity()
        RalderixAdvancedPictureBox1.Refresh()
        ' Stand-alone Cellbeam needs composite ticked to enable this box. Stand-alone FENVAVIA and a
        ' FENVAVIA start always enable it, and a Cellbeam start needs composite.
        If StartedAs = StartMode.StandAlone Then
            If RalderixComboBox1.SelectedIndex = 0 Then
                If RalderixCheckBox1.Checked = True Then
                    CBSbcos.Enabled = True
                Else
                    CBSbcos.Enabled = False
                End If
            Else
                CBSbcos.Enabled = True
            End If
        ElseIf StartedAs = StartMode.FENVAVIA Then
            CBSbcos.Enabled = True
        Else
            If RalderixCheckBox1.Checked = True Then
                CBSbcos.Enabled = True
            Else
                CBSbcos.Enabled = False
            End If
        End If
    End Sub
    Private Sub SetInterface_DesignCriteria()

        ' The selection handler exits while mBeamInterfaceSetting is set, so loading a description
        ' does not overwrite the stored DampingRatio with its preset value.
        RalderixComboBox7.SelectItem(FVS.FVSDesignCriteria.DampingRatioDescription)

        RalderixComboBox8.SelectItem(FVS.FVSDesignCriteria.WeightingRatioDescription)

        RalderixComboBox9.SelectItem(FVS.FVSDesignCriteria.Axis)

        ' Text and DefaultValue both take the stored ratio, which may differ from the preset for
        ' the selected description.
        RalderixTextbox6.Text = FVS.FVSDesignCriteria.DampingRatio
        RalderixTextbox6.DefaultValue = FVS.FVSDesignCriteria.DampingRatio

    End Sub
    Private Sub FillInterface()
        Dim lstr(1) As String
        ' The flag stays set while lists are filled and first items are selected, so the
        ' SelectedIndexChanged handlers that check it do not write these interim indexes into FVS.
        mBeamInterfaceSetting = True

        ' The top and bottom section lists are loaded for "UB" and their first entries selected,
        ' matching index 0 ("UB") in RalderixComboBox5 and RalderixComboBox6 below.
        FillInterface_TopSections("UB")
        RalderixComboBox3.SelectedIndex = 0

        FillInterface_BotSections("UB")
        RalderixComboBox4.SelectedIndex = 0

        lstr(0) = "Cellbeam"
        lstr(1) = "FENVAVIA"

        ' The stand-alone order is Cellbeam then FENVAVIA, so the index equals the BeamType value
        ' that SetInterface_DesignType and the beam-type handler depend on.
        RalderixComboBox1.FillItems(lstr)
        lstr = Nothing

        ReDim lstr(3)
        lstr(0) = "No intermediate beams"
        lstr(1) = "One intermediate beam"
        lstr(2) = "Two intermediate beams"
        RalderixComboBox2.FillItems(lstr)
        RalderixComboBox2.SelectedIndex = 0
        lstr = Nothing

        ReDim lstr(2)
        lstr(0) = "UB"
        lstr(1) = "UC"

        ' The same UB and UC list feeds both section-family lists, and each starts at UB.
        RalderixComboBox5.FillItems(lstr)
        RalderixComboBox6.FillItems(lstr)
        RalderixComboBox5.SelectedIndex = 0
        RalderixComboBox6.SelectedIndex = 0

        lstr = Nothing
        ReDim lstr(3)
        lstr(0) = "Bare floors or low level furnish"
        lstr(1) = "Fully fitted out floors, normal use"
        lstr(2) = "Partitions interrupt mode of vibration"
        ' The three damping descriptions follow the order of the 1.1, 3 and 4.5 presets chosen in
        ' DesignCriteria_SelectedIndexChanged.
        RalderixComboBox7.FillItems(lstr)

        lstr(0) = "Critical areas (e.g. operating theatres)"
        lstr(1) = "General areas (e.g. offices)"
        lstr(2) = "Circulation spaces & workshops"
        RalderixComboBox8.FillItems(lstr)

        lstr = Nothing
        ReDim lstr(2)
        lstr(0) = "Z"
        lstr(1) = "X,Y"
        RalderixComboBox9.FillItems(lstr)
        ' Outside stand-alone mode the other beam type is removed, leaving one item at index 0.
        ' The matching type is forced into FVS, and a FENVAVIA start also clears the Cellbeam-only
        ' options.
        Select Case StartedAs
            Case StartMode.Cellbeam
                RalderixComboBox1.RemoveItem("FENVAVIA")
                FVS.FVSBeamArrangements.BeamType = FVSMain.BeamTypes.CellBeam


            Case StartMode.FENVAVIA
                RalderixComboBox1.RemoveItem("Cellbeam")
                FVS.FVSBeamArrangements.BeamType = FVSMain.BeamTypes.FENVAVIA
                FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.No_secondary_beams
                FVS.FVSBeamArrangements.Composite = False

        End Select

        ' The design criteria are selected here while the flag is still set, and selected again
        ' later by SetInterface.
        SetInterface_DesignCriteria()
        mBeamInterfaceSetting = False
    End Sub

    ''' <summary>
    ''' A value the box marks as not valid leaves the model unchanged. Growing from 3 to 5 bays
    ''' calls SetColumnToDefaults for 3 and 4, so only the new columns are reset. Shrinking moves
    ''' the details panel and selection to column -1, row 0, so nothing still points at a removed
    ''' column. An unchanged count only redraws.
    ''' </summary>
    Private Sub RalderixTextbox1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixTextbox1.Validated
        If RalderixTextbox1.Valid = False Then Exit Sub
        Dim oldval As Long
        Dim q As Long
        oldval = FVS.FVSNumberofBaysX
        FVS.FVSNumberofBaysX = sender.text
        If FVS.FVSNumberofBaysX > oldval Then

            For q = oldval To FVS.FVSNumberofBaysX - 1
                SetColumnToDefaults(q)
            Next
        ElseIf FVS.FVSNumberofBaysX < oldval Then
            ShowBeamDetails(New BeamPositionInfo(BeamDirection.Y, New System.Drawing.Point(-1, 0)))
            FVgr.SetSelectedColumn = -1
            FVgr.SetSelectedRow = 0
            RalderixAdvancedPictureBox1.Invalidate()
        End If


        RalderixAdvancedPictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' The same as the X handler but for rows: growing from 2 to 4 resets rows 2 and 3 through
    ''' SetRowToDefaults, while shrinking resets the selection and details panel.
    ''' </summary>
    Private Sub RalderixTextbox2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixTextbox2.Validated
        If RalderixTextbox2.Valid = False Then Exit Sub
        Dim oldval As Long
        Dim q As Long

        oldval = FVS.FVSNumberofBaysY
        FVS.FVSNumberofBaysY = sender.text
        If FVS.FVSNumberofBaysY > oldval Then

            For q = oldval To FVS.FVSNumberofBaysY - 1
                SetRowToDefaults(q)
            Next
        ElseIf FVS.FVSNumberofBaysY < oldval Then
            ShowBeamDetails(New BeamPositionInfo(BeamDirection.Y, New System.Drawing.Point(-1, 0)))
            FVgr.SetSelectedColumn = -1
            FVgr.SetSelectedRow = 0
            RalderixAdvancedPictureBox1.Invalidate()
        End If

        RalderixAdvancedPictureBox1.Refresh()
    End Sub

    Private Sub RalderixComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixComboBox1.SelectedIndexChanged
        ' A FENVAVIA or Cellbeam start fixes the beam type, so changes here are ignored.
        If Not StartedAs = StartMode.StandAlone Then Exit Sub
        ' The selected index is stored directly as BeamType, which relies on the Cellbeam,
        ' FENVAVIA list order.
        FVS.FVSBeamArrangements.BeamType = CInt(sender.selectedindex)

        ' Index 0 (Cellbeam) re-enables the Cellbeam options. Other types clear them, and setting
        ' those controls here fires their own handlers, which write index 0, composite False and
        ' cladding False into FVS before the explicit assignments below repeat the same values.
        If sender.selectedindex = 0 Then
            RalderixCheckBox1.Enabled = True
            RalderixComboBox2.Enabled = True
            RalderixLabel4.Enabled = True
            RalderixLabel4.Enabled = True
            CBPCladding.Enabled = True
        Else
            RalderixCheckBox1.Enabled = False
            RalderixComboBox2.Enabled = False
            RalderixLabel4.Enabled = False
            RalderixLabel4.Enabled = False
            RalderixComboBox2.SelectedIndex = 0
            RalderixCheckBox1.Checked = False
            CBPCladding.Checked = False
            CBPCladding.Enabled = False
            FVS.FVSBeamArrangements.SecondaryBeamArrangement = FVSMain.SecondaryBeamArrangements.No_secondary_beams
            FVS.FVSBeamArrangements.Composite = False
            FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = False
        End If
        ' The CBSbcos enable state depends on both the beam type and the composite box, so it is
        ' recomputed after either one changes.
        SetCbSbCosEnabled()
    End Sub

    Private Sub RalderixCheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixCheckBox1.CheckedChanged
        ' This handler does not check mBeamInterfaceSetting, so it also writes back when
        ' SetInterface_DesignType sets the box from FVS.
        FVS.FVSBeamArrangements.Composite = CBool(sender.checked)
        SetCbSbCosEnabled()
    End Sub

    Private Sub RalderixComboBox2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixComboBox2.SelectedIndexChanged
        ' Skipped while code is setting the controls, so FillInterface's initial index 0 does not
        ' overwrite the stored arrangement.
        If mBeamInterfaceSetting = True Then Exit Sub
        FVS.FVSBeamArrangements.SecondaryBeamArrangement = CInt(sender.selectedindex)
        RalderixAdvancedPictureBox1.Refresh()
    End Sub
    Private Sub CBSbcos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBSbcos.CheckedChanged
        FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = CBSbcos.Checked
    End Sub

    Private Sub CBPCladding_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CBPCladding.CheckedChanged
        FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = CBPCladding.Checked
    End Sub

    ''' <summary>
    ''' The damping selection also sets its preset ratio (1.1, 3 or 4.5 %, as a file without a
    ''' DampingRatio line loads it), which the ratio box may then change.
    ''' </summary>
    Private Sub DesignCriteria_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixComboBox7.SelectedIndexChanged, RalderixComboBox8.SelectedIndexChanged, RalderixComboBox9.SelectedIndexChanged
        ' An index of -1, meaning no selection, is ignored, as are changes made while the
        ' interface is being set.
        If mBeamInterfaceSetting Or sender.SelectedIndex < 0 Then Exit Sub
        If sender Is RalderixComboBox7 Then
            FVS.FVSDesignCriteria.DampingRatioDescription = RalderixComboBox7.SelectedItem.ToString
            ' Choose is 1-based, so index 0 gives 1.1, index 1 gives 3 and index 2 gives 4.5. The
            ' value is then read back from the text box so that FVS holds what the box shows.
            RalderixTextbox6.Text = Choose(RalderixComboBox7.SelectedIndex + 1, 1.1, 3, 4.5)
            FVS.FVSDesignCriteria.DampingRatio = RalderixTextbox6.Text
        ElseIf sender Is RalderixComboBox8 Then
            FVS.FVSDesignCriteria.WeightingRatioDescription = RalderixComboBox8.SelectedItem.ToString
        Else
            FVS.FVSDesignCriteria.Axis = RalderixComboBox9.SelectedItem.ToString
        End If
    End Sub

    Private Sub RalderixAdvancedPictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixAdvancedPictureBox1.MouseEnter
        ' Moving focus to the form takes it off any text box being edited, which in WinForms
        ' raises that box's validation, so a typed bay count is applied before the picture is
        ' used.
        Me.Focus()
    End Sub

    Private Sub RalderixAdvancedPictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixAdvancedPictureBox1.MouseLeave
        ' On leaving, a new Point, whose X and Y are both 0, is passed to FVgr.ReturnPosition.
        FVgr.ReturnPosition(New System.Drawing.Point)
        Me.ToolStripStatusLabel1.Text = "Mouse is out of picture"
    End Sub

End Class
