''' <summary>
''' Launch form that builds the FloorVibrationInterface form on load and saves this executable's
''' path under the FloorVibrLoc setting, ignoring any failure. Each of the three buttons sets that
''' form's StartedAs and then calls RunFloorVibrations. That method shows the form and hides this
''' one. Closing the form later closes this one too.
''' </summary>
Public Class LORVARAStart

    Private WithEvents runForm As FloorVibrationInterface
    Public WithEvents eh As New EventViewer

    Private Sub LORVARAStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        runForm = New FloorVibrationInterface()
        Try
            SaveSetting(My.Application.Info.Title, "Settings", "FloorVibrLoc", My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub runform_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles runForm.FormClosed
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        runForm.StartedAs = ZalvoNia.StartMode.StandAlone
        RunFloorVibrations()
    End Sub

    Private Sub RunFloorVibrations()


        ' When CheckBox1 is ticked, the event viewer is shown and passed to both the form and
        ' LORVARA, and RalderixCheckBox3 is shown ticked. Otherwise that check box is hidden.
        If CheckBox1.Checked Then
            eh.Show()
            eh.Visible = True
            runForm.eh = eh
            LORVARA.SetEH(eh)
            runForm.RalderixCheckBox3.Checked = True
            runForm.RalderixCheckBox3.Visible = True
        Else
            runForm.RalderixCheckBox3.Visible = False
        End If

        runForm.Show()
        ' This form is hidden rather than closed; runform_FormClosed closes it once the started
        ' form closes.
        Me.Visible = False

    End Sub


    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        runForm.StartedAs = ZalvoNia.StartMode.Cellbeam
        RunFloorVibrations()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        runForm.StartedAs = ZalvoNia.StartMode.FENVAVIA
        RunFloorVibrations()
    End Sub
End Class
