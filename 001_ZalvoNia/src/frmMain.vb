Namespace Global.Lorvara.GUI.CellVibCbxxWin

    ''' <summary>
    ''' Lists the beams of a Cellbeam (.cbxx) or FENVAVIA (.usfx) project for the user to pick one.
    ''' After OK, CBX holds the chosen beam as CBX text and ISECDesign tells whether it is a Eurocode
    ''' design; Cancel leaves CBX empty. The project is not yet opened through the libraries, so the
    ''' list stays empty and CBX stays "".
    ''' </summary>
    Public Class frmMain
        Inherits System.Windows.Forms.Form

        Public Property CBX As String = ""
        Public Property ISECDesign As Boolean = False
        Private ReadOnly mFileName As String
        Private ReadOnly lstBeams As New ListBox With {.Dock = DockStyle.Fill}

        Public Sub New(ByVal fileName As String)
            mFileName = fileName
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            buttons.Controls.AddRange(New Control() {cancel, ok})
            Controls.AddRange(New Control() {lstBeams, New Label With {.Dock = DockStyle.Top, .Text = "Beams in " & IO.Path.GetFileName(fileName)}, buttons})
            Text = "Select a beam to import"
            ClientSize = New Size(360, 300)
            StartPosition = FormStartPosition.CenterParent
            AcceptButton = ok
            CancelButton = cancel
        End Sub
    End Class

End Namespace
