' Main form of a floor vibration program: a designer-partial class holding project state flags and
' default property sets for beams, slabs, rows, columns, loadings and design criteria. On close it
' asks for confirmation when unsaved changes are flagged, then saves the window's position and
' size to the application's settings under its title. Pressing Enter moves focus like Tab, and F1
' opens the help file beside the executable.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, _
ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, _
ByVal nShowCmd As Long) As Long

    Public Shared ReportEvents As Boolean = False

    Public StartedAs As StartMode
    Private mBeamInterfaceSetting As Boolean
    Public WithEvents eh As EventViewer


    Private ClipBoardXDirection As Boolean
    Private mFirstDataImport As Boolean

    Private SaveFileName As String
    Private LastFileName As String
    Private UnsavedChangesFlag As Boolean
    Private ImportSuccessfulFlag As Boolean
    Public DefaultNumberofBaysX As Long
    Public DefaultNumberofBaysY As Long
    Private DoNotDisplayHelpFlag As Boolean
    Private DoNotValidateFlag As Boolean

    Public DefBeamProps As DefaultBeamProperties
    Public DefSlabProps As DefaultSlabProperties
    Public DefColProps As DefaultRowColumnProperties
    Public DefRowProps As DefaultRowColumnProperties
    Public DefLoadingsProps As DefaultLoadingsProperties
    Public DefDesignProps As DefaultDesignCriteriaProperties

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub FloorVibrationInterface_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Answering No sets e.Cancel, which keeps the form open and skips saving the window
            ' layout.
            If UnsavedChangesFlag Then
                If MsgBox("Current data will be lost unless you save first." & vbNewLine & "Do you wish to continue?", vbYesNo + vbQuestion, "Dalrezo Cell-Vibe") = vbNo Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Left and Top must both be positive, so a window touching or beyond the screen's
            ' top-left edge keeps the previously stored layout. A minimized window, which reports
            ' large negative coordinates, is one such case.
            If Me.Left > 0 And Me.Top > 0 Then
                SaveSetting(My.Application.Info.Title, "Settings", "Form1Left", Me.Left)
                SaveSetting(My.Application.Info.Title, "Settings", "Form1Top", Me.Top)
                SaveSetting(My.Application.Info.Title, "Settings", "Form1Height", Me.Height)
                SaveSetting(My.Application.Info.Title, "Settings", "Form1Width", Me.Width)
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub FloorVibrationInterface_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(13) is the Enter key; sending TAB moves focus to the next control in tab order.
        If e.KeyChar = Chr(13) Then
            My.Computer.Keyboard.SendKeys("{TAB}")
        End If
    End Sub

    Private Sub FloorVibrationInterface_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            ' Tag is an Object compared late-bound, so a Nothing Tag also counts as equal to ""
            ' and opens the help file at its default page.
            If Me.ActiveControl.Tag <> "" Then
                If IsNumeric(Me.ActiveControl.Tag) Then
                    ' A numeric Tag is passed as the help topic ID, so each control can open its
                    ' own topic, for example a Tag of 25 opens topic 25.
                    Help.ShowHelp(Me.ActiveControl, "file://" & My.Application.Info.DirectoryPath & "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, Me.ActiveControl.Tag)
                Else
                    Help.ShowHelp(Me, "file://" & My.Application.Info.DirectoryPath & "\Help\Vibrationhelp.chm")
                End If
            Else
                Help.ShowHelp(Me, "file://" & My.Application.Info.DirectoryPath & "\Help\Vibrationhelp.chm")
            End If
        End If
    End Sub

End Class
