''' <summary>
''' Shows a report in a rich text box named RTB that the owner can empty with Clear. The close menu
''' item hides the form rather than closing it, so the same instance and its text stay available to
''' show again.
''' </summary>
Public Class FormDataLoadReport
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Clear()
        ' Clears all text in the rich text box.
        RTB.Clear()
    End Sub

    Public Sub AddText(ByVal Str As String)

    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        ' Hides the form instead of disposing it.
        Me.Hide()
    End Sub

    Private Sub TPBPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TPBPrint.Click

    End Sub

    Private Sub TPBExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
    End Sub

    Private Sub PrintMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintMenuItem.Click

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage

    End Sub

    Private Sub RTB_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTB.TextChanged

    End Sub
End Class
