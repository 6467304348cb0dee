''' <summary>
''' Edits seven project text fields: the constructor fills the text boxes from the given
''' ProjectDetails, and only OK copies the box text back to it.
''' </summary>
Public Class Form_ProjectDetails
  Private PD As ProjectDetails

  Public Sub New(ByRef Project As ProjectDetails)
    ' This call is required by the designer.
    InitializeComponent()
    PD = Project
    TextBoxCompany.Text = PD.Company
    TextBoxClient.Text = PD.Client
    TextBoxProject.Text = PD.Project
    TextBoxFloorRef.Text = PD.FloorRef
    TextBoxJobNumber.Text = PD.JobNumber
    TextBoxEngineer.Text = PD.Engineer
    TextBoxRevision.Text = PD.Revision

  End Sub

  Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
    ' Copying happens only here, so Cancel or closing the window leaves the details as they were.
    PD.Company = TextBoxCompany.Text
    PD.Client = TextBoxClient.Text
    PD.Project = TextBoxProject.Text
    PD.FloorRef = TextBoxFloorRef.Text
    PD.JobNumber = TextBoxJobNumber.Text
    PD.Engineer = TextBoxEngineer.Text
    PD.Revision = TextBoxRevision.Text

    ' Setting DialogResult closes a modally shown dialog and returns OK from ShowDialog.
    DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
    DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub Form_ProjectDetails_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
    If e.KeyCode = Keys.F1 Then
      ' F1 opens the help file in the Help folder beside the application.
      System.Windows.Forms.Help.ShowHelp(Me, "file://" & My.Application.Info.DirectoryPath & "\Help\Vibrationhelp.chm")
    End If
  End Sub
End Class
