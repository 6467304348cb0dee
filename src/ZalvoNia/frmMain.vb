Imports Lorvara.CellbeamCbxFileHandler
Imports Lorvara.CellbeamModel.ModelData.Bay
Imports Lorvara.CellbeamSerialization
Imports Lorvara.Core.Enums

Namespace Global.Lorvara.GUI.CellVibCbxxWin

    ''' <summary>
    ''' Lists the beams of a Cellbeam (.cbxx) or FENVAVIA (.usfx) project for the user to pick one.
    ''' After OK, CBX holds the chosen beam as CBX text (FENVAVIA text for a FENVAVIA beam) and
    ''' ISECDesign tells whether it is a Eurocode design; Cancel leaves CBX empty. A project that
    ''' can't be opened, or a beam the export refuses, is reported and leaves CBX empty.
    ''' </summary>
    Public Class frmMain
        Inherits System.Windows.Forms.Form

        Public Property CBX As String = ""
        Public Property ISECDesign As Boolean = False
        Private ReadOnly mFileName As String
        Private ReadOnly lstBeams As New ListBox With {.Dock = DockStyle.Fill, .Name = "lstBeams"}
        Private mModels As New List(Of LorvaraSingleBeamModel)

        Public Sub New(ByVal fileName As String)
            mFileName = fileName
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Name = "btnOK"}
            buttons.Controls.AddRange(New Control() {cancel, ok})
            Controls.AddRange(New Control() {lstBeams, New Label With {.Dock = DockStyle.Top, .Text = "Beams in " & IO.Path.GetFileName(fileName)}, buttons})
            Text = "Select a beam to import"
            ClientSize = New Size(360, 300)
            StartPosition = FormStartPosition.CenterParent
            AcceptButton = ok
            CancelButton = cancel
            AddHandler ok.Click, AddressOf btnOK_Click
            AddHandler lstBeams.DoubleClick, Sub() ok.PerformClick()
        End Sub

        ''' <summary>Opens the project and lists its beams; a file that can't be opened closes the dialog.</summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            Try
                mModels = New LorvaraCellBeamProjectFileManager().ReadProjectFromXML(mFileName).Models.ToList()
            Catch ex As Exception
                MsgBox("The file " & mFileName & " cannot be opened." & vbNewLine & ex.Message, MsgBoxStyle.Critical, Text)
                DialogResult = DialogResult.Cancel
                Close()
                Exit Sub
            End Try
            lstBeams.Items.AddRange(mModels.Select(Function(m) CObj(m.Name)).ToArray())
            If lstBeams.Items.Count > 0 Then lstBeams.SelectedIndex = 0
        End Sub

        ''' <summary>
        ''' Exports the chosen beam through the CBX handler into a temp file and keeps its text. A beam
        ''' the export refuses is reported and the dialog stays open.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
            CBX = ""
            If lstBeams.SelectedIndex < 0 Then
                DialogResult = DialogResult.None
                Exit Sub
            End If
            Dim model As LorvaraSingleBeamModel = mModels(lstBeams.SelectedIndex)
            Dim tf As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
            tf &= If(model.ModelBeamType = LorvaraCellBeamSingleBeamModelType.Cbx, ".cbx", ".fenvavia")
            Try
                Call New LorvaraCellBeamCbxFileExportHandler().WriteBeamModelData(IO.Path.ChangeExtension(tf, Nothing), model, "")
                CBX = IO.File.ReadAllText(tf)
                ISECDesign = model.DesignCode = LorvaraDesignCodeType.Eurocode
            Catch ex As Exception
                MsgBox("The beam " & model.Name & " cannot be imported." & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, Text)
                DialogResult = DialogResult.None
            Finally
                IO.File.Delete(tf)
            End Try
        End Sub
    End Class

End Namespace
