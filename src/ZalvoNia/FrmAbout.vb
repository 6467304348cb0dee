''' <summary>
''' The About box: program title, version, description and copyright from the assembly, and OK.
''' </summary>
Public Class FrmAbout
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Dim info As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter,
            .Text = My.Application.Info.Title & vbNewLine & "Version " & My.Application.Info.Version.ToString & vbNewLine &
                    My.Application.Info.Description & vbNewLine & My.Application.Info.Copyright}
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        ' The Fill label comes before the Bottom button because docking lays out the last control
        ' in the collection first, so the button takes its strip before the label fills the rest.
        Controls.AddRange(New Control() {info, ok})
        Text = "About " & My.Application.Info.Title
        ClientSize = New Size(320, 160)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ' Enter and Esc both press ok, whose DialogResult closes the modal box with OK.
        AcceptButton = ok
        CancelButton = ok
    End Sub
End Class
