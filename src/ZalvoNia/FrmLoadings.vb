''' <summary>
''' Edits the three loading values held on the FVSMain object passed in. On load, the textboxes are
''' filled from id.FVSLoadings. The values are written back only when RalderixButton1 is clicked,
''' which closes with OK, while RalderixButton2 closes with Cancel and leaves them unchanged. The
''' GotFocus event of each top-level control is hooked to General_Validator, which checks the boxes
''' in order whenever focus moves. DoNotValidateFlag is shared across those calls so that focus
''' changes caused by the validation itself do not start another pass.
''' </summary>
Public Class FrmLoadings
    Private id As FVSMain
    Private DoNotValidateFlag As Boolean
    ''' <summary>
    ''' This constructor leaves id unset, and SetInterface_Loadings reads id on load, so the form is
    ''' built through the public constructor.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
        DoNotValidateFlag = False
    End Sub
    Public Sub New(ByRef ida As FVSMain)
        InitializeComponent()
        Me.id = ida
        DoNotValidateFlag = False
    End Sub

    Private Sub FrmLoadings_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens topic id 8 of the help file in the Help folder beside the executable.
            System.Windows.Forms.Help.ShowHelp(Me.ActiveControl, "file://" & My.Application.Info.DirectoryPath & "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, "8")
        End If
    End Sub

    Private Sub FrmLoadings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetInterface_Loadings()
        Dim ctl As Control
        ' Me.Controls holds only direct children, so controls nested inside containers get no
        ' handler.
        For Each ctl In Me.Controls
            Try
                AddHandler ctl.GotFocus, AddressOf General_Validator
            Catch ex As Exception


            End Try
        Next

    End Sub
    Private Sub SetInterface_Loadings()


        RalderixTextbox1.Text = id.FVSLoadings.CeilingServicesFinishes
        RalderixTextbox2.Text = id.FVSLoadings.ImposedLoadOccupation
        RalderixTextbox3.Text = id.FVSLoadings.ImposedLoadsPartitions

        RalderixTextbox1.DefaultValue = id.FVSLoadings.CeilingServicesFinishes
        RalderixTextbox2.DefaultValue = id.FVSLoadings.ImposedLoadOccupation
        RalderixTextbox3.DefaultValue = id.FVSLoadings.ImposedLoadsPartitions


    End Sub
    Private Sub RalderixButton1_Click(sender As Object, e As EventArgs) Handles RalderixButton1.Click 'Saves all data changed since form loaded.
        id.FVSLoadings.CeilingServicesFinishes = RalderixTextbox1.Text
        id.FVSLoadings.ImposedLoadOccupation = RalderixTextbox2.Text
        id.FVSLoadings.ImposedLoadsPartitions = RalderixTextbox3.Text

        ' Setting DialogResult on a form shown modally closes it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub RalderixButton2_Click(sender As Object, e As EventArgs) Handles RalderixButton2.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub FrmLoadings_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(13) Then My.Computer.Keyboard.SendKeys("{TAB}")
    End Sub

    Private Sub General_Validator(sender As Object, e As EventArgs)
        Try
            ' sender is late-bound, and if it has no CausesValidation, the Try swallows the error
            ' and validation still runs.
            If sender.CausesValidation = False Then Exit Sub 'User pressed Cancel button, so do not validate.
        Catch ex As Exception

        End Try
        ValidateTextboxes()

    End Sub

    Private Sub ValidateTextboxes()
        'Force validation of textboxes (in order) after click OK or Cancel button if needed. Start by clearing flag, which is set to prevent
        'repetitive looping last time the button was clicked.
        If DoNotValidateFlag = True Then
            ' The flag is consumed here, so exactly one focus event after an error skips
            ' validation.
            DoNotValidateFlag = False
            Exit Sub
        End If
        'Validate 'em.
        If RalderixTextbox1.ControlValidated = True AndAlso RalderixTextbox1.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox1.Focus()
            ' Focus raises GotFocus, which runs this method and clears the flag, so it is set
            ' again before the dialog to cover the focus event when the dialog closes.
            DoNotValidateFlag = True
            RalderixTextbox1.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox1.ControlValidated = False
        End If

        If RalderixTextbox2.ControlValidated = True AndAlso RalderixTextbox2.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox2.Focus()
            DoNotValidateFlag = True
            RalderixTextbox2.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox2.ControlValidated = False
        End If

        If RalderixTextbox3.ControlValidated = True AndAlso RalderixTextbox3.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox3.Focus()
            DoNotValidateFlag = True
            RalderixTextbox3.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox3.ControlValidated = False
        End If
    End Sub
End Class
