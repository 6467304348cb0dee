''' <summary>
''' Lets the user view and edit the web update settings held by a WebUpdate instance, and run a
''' manual version check against them. The constructor and the reset button load the two URLs and
''' the periodicity index from that instance into the controls. Edits or validations of any control
''' enable the save button, which writes the values back and disables it again. The version check
''' asks the same instance for the latest version parts, compares them with the running assembly
''' version and may open the download URL. It records the check date only when usable version data
''' came back.
''' </summary>
Public Class Form_WebUpdateOptions

    ''' <summary>
    ''' Created once in the constructor and shared by every handler, so saves, resets and checks all
    ''' act on the same settings object.
    ''' </summary>
    Private WM As WebUpdate
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()
        InitializeComponent()

        Me.LabelCurrentVersion.Text = "Current Version: " & My.Application.Info.Version.ToString
        WM = New WebUpdate
        Me.TextBoxLatestVersionInfoURL.Text = WM.LastVersionInfoURL
        Me.TextBoxDownLoadUpdateFromURL.Text = WM.DownloadUpdateFromURL
        Dim s As String = WM.VersionCheckPeriodicity
        ' Any value that is not a number from 0 to 4 falls back to index 0; for example "7" or ""
        ' selects the first entry.
        If IsNumeric(s) Then
            If CLng(s) >= 0 And CLng(s) <= 4 Then
                Me.ComboBoxPeriodicity.SelectedIndex = CLng(s)
            Else
                Me.ComboBoxPeriodicity.SelectedIndex = 0
            End If
        Else
            Me.ComboBoxPeriodicity.SelectedIndex = 0
        End If
        ' Setting SelectedIndex above raises SelectedIndexChanged, which enables the button, so it
        ' is turned off again to show that nothing has been edited yet.
        Me.ButtonSaveConfiguration.Enabled = False

    End Sub

    Private Sub ButtonSaveConfiguration_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSaveConfiguration.Click
        Try
            WM.LastVersionInfoURL = Me.TextBoxLatestVersionInfoURL.Text
            WM.DownloadUpdateFromURL = Me.TextBoxDownLoadUpdateFromURL.Text
            WM.VersionCheckPeriodicity = Me.ComboBoxPeriodicity.SelectedIndex
            WM.SaveSettings()
            Me.ButtonExit.Focus()
            ' Disabled only after SaveSettings returns, so on an exception the button stays
            ' enabled and the user can try again.
            Me.ButtonSaveConfiguration.Enabled = False
        Catch ex As Exception
            MsgBox("Unable to save settings", MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
        End Try
    End Sub

    Private Sub TextBoxLatestVersionInfoURL_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxLatestVersionInfoURL.KeyUp
        Me.ButtonSaveConfiguration.Enabled = True
    End Sub

    Private Sub TextBoxLatestVersionInfoURL_Validated(sender As Object, e As System.EventArgs) Handles TextBoxLatestVersionInfoURL.Validated
        ' A blank or whitespace-only box is refilled with the value still held by WM, so a cleared
        ' URL is never saved; the button is enabled even if nothing changed.
        If Trim(sender.text) = "" Then Me.TextBoxLatestVersionInfoURL.Text = WM.LastVersionInfoURL
        Me.ButtonSaveConfiguration.Enabled = True
    End Sub

    Private Sub TextBoxDownLoadUpdateFromURL_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBoxDownLoadUpdateFromURL.KeyUp
        Me.ButtonSaveConfiguration.Enabled = True
    End Sub

    Private Sub TextBoxDownLoadUpdateFromURL_Validated(sender As Object, e As System.EventArgs) Handles TextBoxDownLoadUpdateFromURL.Validated
        If Trim(sender.text) = "" Then Me.TextBoxDownLoadUpdateFromURL.Text = WM.DownloadUpdateFromURL
        Me.ButtonSaveConfiguration.Enabled = True
    End Sub

    Private Sub ComboBoxPeriodicity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxPeriodicity.SelectedIndexChanged
        Me.ButtonSaveConfiguration.Enabled = True
    End Sub

    Private Sub ButtonResetToDefault_Click(sender As System.Object, e As System.EventArgs) Handles ButtonResetToDefault.Click
        ' The restored values are only shown in the controls here, and the save button is enabled
        ' so they can be written with SaveSettings.
        WM.Reset()
        Me.TextBoxLatestVersionInfoURL.Text = WM.LastVersionInfoURL
        Me.TextBoxDownLoadUpdateFromURL.Text = WM.DownloadUpdateFromURL
        Dim s As String = WM.VersionCheckPeriodicity
        If IsNumeric(s) Then
            If CLng(s) >= 0 And CLng(s) <= 4 Then
                Me.ComboBoxPeriodicity.SelectedIndex = CLng(s)
            Else
                Me.ComboBoxPeriodicity.SelectedIndex = 0
            End If
        Else
            Me.ComboBoxPeriodicity.SelectedIndex = 0
        End If
        Me.ButtonSaveConfiguration.Enabled = True
        Me.ButtonSaveConfiguration.Focus()
    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Close()
    End Sub

    Private Sub ButtonCheckVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCheckVersion.Click
        Dim IsNewVersionAvailable As Boolean = False
        Dim d As System.DateTime = Now
        Dim shortDateString As Date = DateSerial(d.Year, d.Month, d.Day)
        Dim LatestMajorVersion As String = ""
        Dim LatestMinorVersion As String = ""
        Dim LatestBuildVersion As String = ""
        Dim LatestRevisionVersion As String = ""
        Dim ReleaseNotes As String = ""

        Dim Available As Boolean = False
        ' VersionInfo fills the five strings by reference and returns whether it got an answer;
        ' they stay "" when it fails.
        Available = WM.VersionInfo(LatestMajorVersion, LatestMinorVersion, LatestBuildVersion, LatestRevisionVersion, ReleaseNotes)
        If Available Then
            ' A non-numeric part counts as a failed check, and clearing Available stops both the
            ' "latest version" message and the saved date below.
            If (Not IsNumeric(LatestMajorVersion)) Or (Not IsNumeric(LatestMinorVersion)) Or (Not IsNumeric(LatestBuildVersion)) Or (Not IsNumeric(LatestRevisionVersion)) Then
                MsgBox("Unable to check new version availability." & vbCrLf & "Please check your internet connection and automatic update settings.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
                Available = False
            ElseIf My.Application.Info.Version.Major < CLng(LatestMajorVersion) Then
                IsNewVersionAvailable = True
            ElseIf My.Application.Info.Version.Major = CLng(LatestMajorVersion) And My.Application.Info.Version.Minor < CLng(LatestMinorVersion) Then
                IsNewVersionAvailable = True
            ElseIf My.Application.Info.Version.Major = CLng(LatestMajorVersion) And My.Application.Info.Version.Minor = CLng(LatestMinorVersion) And My.Application.Info.Version.Build < CLng(LatestBuildVersion) Then
                IsNewVersionAvailable = True
            ElseIf My.Application.Info.Version.Major = CLng(LatestMajorVersion) And My.Application.Info.Version.Minor = CLng(LatestMinorVersion) And My.Application.Info.Version.Build = CLng(LatestBuildVersion) And My.Application.Info.Version.Revision < CLng(LatestRevisionVersion) Then
                IsNewVersionAvailable = True
            End If
            If IsNewVersionAvailable Then
                'use Replace(expression, find, replace) to replace the replace # with vbcrlf
                ReleaseNotes = Replace(ReleaseNotes, "#", vbCrLf, 1, , vbTextCompare)
                Dim Form_NewWersionAvailable As New NewVersionAvailableForm(LatestMajorVersion, LatestMinorVersion, LatestBuildVersion, LatestRevisionVersion, ReleaseNotes)
                Form_NewWersionAvailable.ShowDialog()
                If Form_NewWersionAvailable.DialogResult = Windows.Forms.DialogResult.Yes Then ' user wants to download latest update
                    Try
                        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
                        ' Starts the URL through the shell's default handler; if that throws, the
                        ' fallback starts the browser executable by name with the URL as its
                        ' argument.
                        System.Diagnostics.Process.Start(WM.DownloadUpdateFromURL)
                        Me.Close()
                    Catch ex1 As Exception

                        Try
                            System.Diagnostics.Process.Start("iexplore.exe", WM.DownloadUpdateFromURL)
                            Me.Close()
                        Catch ex2 As Exception
                            MsgBox(ex2.Message, MsgBoxStyle.Critical, "Dalrezo Cell-Vibe")
                        End Try

                    End Try
                End If
            Else
                If Available Then MsgBox("You are using latest version.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End If
        Else
            MsgBox("Unable to check new version availability." & vbCrLf & "Please check your internet connection and automatic update settings.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
        End If

        ' The date is saved whether or not an update was found, as long as usable version data
        ' came back; DateSerial drops the time of day.
        If Available Then SaveSetting(My.Application.Info.Title, "Settings", "LastWebUpdateCheckDateTime", DateSerial(Now.Year, Now.Month, Now.Day))

    End Sub
End Class
