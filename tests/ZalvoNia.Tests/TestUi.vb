Imports System.Reflection
Imports ZalvoNia

''' <summary>
''' What the program's tests share: finding a control, turning the web update check off while the
''' forms load, and a timer that answers the modal dialogs the program shows.
''' </summary>
Public Module TestUi

    ' Dialogs handed to an answer already, by any timer, so a dialog still open under a later one
    ' is not answered twice.
    Private ReadOnly answered As New HashSet(Of Form)

    Public Function Find(Of T As Control)(ByVal form As Control, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>
    ''' Sets the update check to "4", the program's own "never", so no Load checks the web, and
    ''' returns the user's setting for PutBackUpdateCheck.
    ''' </summary>
    Public Function NeverCheckForUpdates() As String
        Dim updates As New WebUpdate
        NeverCheckForUpdates = updates.VersionCheckPeriodicity
        updates.VersionCheckPeriodicity = "4"
        updates.SaveSettings()
    End Function

    Public Sub PutBackUpdateCheck(ByVal periodicity As String)
        Dim updates As New WebUpdate
        updates.VersionCheckPeriodicity = periodicity
        updates.SaveSettings()
    End Sub

    ''' <summary>
    ''' Starts a timer that hands each modal dialog, once, to answer as it opens; disposing the timer
    ''' stops it.
    ''' </summary>
    Public Function AnswerDialogs(ByVal answer As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not answered.Contains(f))
                               If dialog Is Nothing Then Return
                               answered.Add(dialog)
                               answer(dialog)
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>The text of a message box (under Mono a form holding it in msgbox_text), or else of the dialog's controls.</summary>
    Public Function MessageText(ByVal dialog As Form) As String
        Dim text As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(text Is Nothing, String.Join(vbLf, dialog.Controls.Cast(Of Control).Select(Function(c) c.Text)), CStr(text.GetValue(dialog)))
    End Function

End Module
