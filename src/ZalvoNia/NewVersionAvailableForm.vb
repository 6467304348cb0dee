''' <summary>
''' Tells the user that a newer version can be had and shows what is new. Download closes the dialog
''' with DialogResult.Yes, which the callers take as "download the update"; Not now gives No.
''' </summary>
Public Class NewVersionAvailableForm
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal major As String, ByVal minor As String, ByVal build As String, ByVal revision As String, ByVal whatsNew As String)
        Dim info As New Label With {.Dock = DockStyle.Top, .Height = 50,
            .Text = "A new version " & major & "." & minor & "." & build & "." & revision & " is available." & vbNewLine &
                    "You are using version " & My.Application.Info.Version.ToString & "."}
        Dim notes As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True,
            .ScrollBars = ScrollBars.Vertical, .Text = whatsNew}
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
        Dim notNow As New Button With {.Text = "Not now", .DialogResult = DialogResult.No}
        Dim download As New Button With {.Text = "Download", .DialogResult = DialogResult.Yes}
        buttons.Controls.AddRange(New Control() {notNow, download})
        Controls.AddRange(New Control() {notes, info, buttons})
        Text = "New version available"
        ClientSize = New Size(400, 260)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        AcceptButton = download
        CancelButton = notNow
    End Sub
End Class
