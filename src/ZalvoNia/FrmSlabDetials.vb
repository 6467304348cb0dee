''' <summary>
''' Lets the user edit the slab settings held in FVSMain.FVSSlabDetails through a working copy, so
''' nothing reaches the main object until the OK button passes its checks. The constructor copies
''' every field into lsd and fills the text boxes. Load wires focus handling and calls SetInterface
''' to match tabs, radio buttons and the check box to that copy. Control event handlers then write
''' edits back into lsd, and a GotFocus hook re-checks invalid text boxes in a fixed order.
''' RalderixButton2 writes lsd back field by field, while RalderixButton1 leaves the main object
''' untouched.
''' </summary>
Public Class FrmSlabDetials
    Dim Main As FVSMain
    ''' <summary>
    ''' Working copy edited by every handler. It is only copied to Main.FVSSlabDetails after the OK
    ''' checks pass, so cancelling needs no undo.
    ''' </summary>
    Dim lsd As New SlabDetails
    ''' <summary>
    ''' Parallel profile tables: the combo box index picks the same row in each one.
    ''' </summary>
    Dim Pdt As ProfilesData
    ''' <summary>
    ''' Set just before a text box is refocused, so that the GotFocus that Focus raises does not run
    ''' the checks again.
    ''' </summary>
    Dim DoNotValidateFlag As Boolean
    ''' <summary>
    ''' Parameterless constructor for the designer. It leaves Main and Pdt unset, so only the public
    ''' overload gives a usable form.
    ''' </summary>
    Private Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DoNotValidateFlag = False
    End Sub
    Public Sub New(ByRef Mcls As FVSMain, ByRef PData As ProfilesData)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Main = Mcls
        Pdt = PData
        ' Fills the combo from ProfileNames so that each item's index lines up with the rows of
        ' the Pdt tables read in RalderixComboBox1_SelectedIndexChanged.
        RalderixComboBox1.FillItems(Pdt.ProfileNames)
        ' Copies field by field, including each deck profile member, so lsd holds its own values
        ' and edits do not reach Main before OK.
        lsd.CalculateDynamicInertia = Mcls.FVSSlabDetails.CalculateDynamicInertia
        lsd.ConcreteType = Mcls.FVSSlabDetails.ConcreteType
        lsd.ConstructionType = Mcls.FVSSlabDetails.ConstructionType
        lsd.DynamicInertia = Mcls.FVSSlabDetails.DynamicInertia
        lsd.DeckProfile.ap = Mcls.FVSSlabDetails.DeckProfile.ap
        lsd.DeckProfile.hp = Mcls.FVSSlabDetails.DeckProfile.hp
        lsd.DeckProfile.Ixp = Mcls.FVSSlabDetails.DeckProfile.Ixp
        lsd.DeckProfile.Name = Mcls.FVSSlabDetails.DeckProfile.Name
        lsd.DeckProfile.st = Mcls.FVSSlabDetails.DeckProfile.st
        lsd.DeckProfile.tn = Mcls.FVSSlabDetails.DeckProfile.tn
        lsd.DeckProfile.VoidArea = Mcls.FVSSlabDetails.DeckProfile.VoidArea
        lsd.DeckProfile.wcr = Mcls.FVSSlabDetails.DeckProfile.wcr
        lsd.DeckProfile.wt = Mcls.FVSSlabDetails.DeckProfile.wt
        lsd.DeckProfile.wtr = Mcls.FVSSlabDetails.DeckProfile.wtr
        lsd.DeckProfile.yp = Mcls.FVSSlabDetails.DeckProfile.yp
        lsd.PlankThickness = Mcls.FVSSlabDetails.PlankThickness
        lsd.PlankWeight = Mcls.FVSSlabDetails.PlankWeight
        lsd.SlabDepth = Mcls.FVSSlabDetails.SlabDepth
        lsd.SlabType = Mcls.FVSSlabDetails.SlabType

        RalderixTextbox1.Text = lsd.SlabDepth
        PlankThickness.Text = lsd.PlankThickness
        PlankWeight.Text = lsd.PlankWeight

        ' DefaultValue is seeded with the same loaded values as the displayed text.
        RalderixTextbox1.DefaultValue = lsd.SlabDepth
        PlankThickness.DefaultValue = lsd.PlankThickness
        PlankWeight.DefaultValue = lsd.PlankWeight
        DoNotValidateFlag = False

    End Sub

    Private Sub RalderixButton2_Click(sender As Object, e As EventArgs) Handles RalderixButton2.Click

        ' Check for positive second moment of area
        If ((Not lsd.CalculateDynamicInertia) And (lsd.DynamicInertia <= 0)) Then
            MsgBox("Please enter positive value for the dynamic inertia.", vbExclamation, "Dalrezo Cell-Vibe")
            RalderixTextbox2.Focus()
            Exit Sub
        End If

        ' Check slab depth
        If lsd.SlabType = FVSMain.SlabTypes.Concrete Then
            ' Must have 50 mm in-situ concrete above plank
            If lsd.ConstructionType = FVSMain.ConstructionTypes.PrecastComposite Then
                ' The precast plank sits inside the slab depth, so the cover is depth minus plank.
                ' For example, 150 - 110 = 40 is below 50 and is rejected.
                If (lsd.SlabDepth - lsd.PlankThickness) < 50 Then
                    MsgBox("It is necessary to have a minimum of 50 mm of insitu concrete above a precast concrete unit." & _
                           vbNewLine & "Please adjust the plank thickness or slab depth to provide this cover.", vbExclamation, "Dalrezo Cell-Vibe")
                    RalderixTextbox1.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' Must have 50 mm in-situ concrete above profile
            If lsd.SlabDepth - lsd.DeckProfile.hp * 1000 < 50 Then
                MsgBox("It is necessary to have a minimum of 50 mm of insitu concrete above the deck profile (" & Convert.ToString(lsd.DeckProfile.hp * 1000) & " mm)." & _
                       vbNewLine & "Please select an alternative profile or adjust the slab depth to provide this cover.", vbExclamation, "Dalrezo Cell-Vibe")
                RalderixTextbox1.Focus()
                Exit Sub
            End If
        End If

        ' Writes lsd back one member at a time, mirroring the constructor. A field added to
        ' SlabDetails must be added in both places.
        With Main.FVSSlabDetails
            .CalculateDynamicInertia = lsd.CalculateDynamicInertia
            .ConcreteType = lsd.ConcreteType
            .ConstructionType = lsd.ConstructionType
            .DynamicInertia = lsd.DynamicInertia
            With .DeckProfile
                .ap = lsd.DeckProfile.ap
                .hp = lsd.DeckProfile.hp
                .Ixp = lsd.DeckProfile.Ixp
                .Name = lsd.DeckProfile.Name
                .st = lsd.DeckProfile.st
                .tn = lsd.DeckProfile.tn
                .VoidArea = lsd.DeckProfile.VoidArea
                .wcr = lsd.DeckProfile.wcr
                .wt = lsd.DeckProfile.wt
                .wtr = lsd.DeckProfile.wtr
                .yp = lsd.DeckProfile.yp
            End With
            .PlankThickness = lsd.PlankThickness
            .PlankWeight = lsd.PlankWeight
            .SlabDepth = lsd.SlabDepth
            .SlabType = lsd.SlabType
        End With
        ' Setting DialogResult closes a modal dialog and returns OK to the caller. The failed
        ' checks above exit before this line, so the form stays open.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub


    Private Sub RalderixButton1_Click(sender As Object, e As EventArgs) Handles RalderixButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' F1 opens the compiled help file found under the application folder.
    ''' </summary>
    Private Sub FrmSlabDetials_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F1 Then
            Help.ShowHelp(Me.ActiveControl, "file://" & My.Application.Info.DirectoryPath & "\Help\Vibrationhelp.chm", HelpNavigator.TopicId, "8")
        End If
    End Sub

    Private Sub FrmSlabDetials_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Ctl As Control
        Dim Tp As TabPage
        ' GotFocus is hooked at three levels: controls on the form, controls directly on the tab
        ' control, and controls on each tab page. Together these cover the text boxes wherever
        ' they sit. Failures while adding a handler are swallowed.
        For Each Ctl In Me.Controls
            Try
                AddHandler Ctl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each Ctl In Me.RalderixTabControl1.Controls
            Try
                AddHandler Ctl.GotFocus, AddressOf General_Validator
            Catch ex As Exception
            End Try
        Next
        For Each Tp In Me.RalderixTabControl1.TabPages
            For Each Ctl In Tp.Controls
                Try
                    AddHandler Ctl.GotFocus, AddressOf General_Validator
                Catch ex As Exception
                End Try
            Next
        Next
        ' Runs after the handlers are attached, so the controls show lsd's values when the form
        ' appears.
        SetInterface()
    End Sub

    ''' <summary>
    ''' The calls may raise the change handlers below. Those handlers write the same values back
    ''' into lsd, so the order only affects which controls end up enabled.
    ''' </summary>
    Private Sub SetInterface()
        SetInterface_BeamType()
        SetInterface_ProfileType()
        SetInterface_ConcreteType()
        SetInterface_ConstructionType()
        SetInterface_CalculateDynamicInertia()
        SetInterface_DynamicInertia()
    End Sub
    Private Sub SetInterface_BeamType()
        ' If SlabType matches neither case, the string stays empty and SelectTabPage receives an
        ' empty title.
        Dim SlabTypeString As String = ""

        Select Case lsd.SlabType
            Case FVSMain.SlabTypes.Composite_Metal
                SlabTypeString = "Composite Metal Deck"
            Case FVSMain.SlabTypes.Concrete
                SlabTypeString = "Concrete"
        End Select

        ' Selecting the tab by its title can raise SelectedIndexChanged, which maps the title back
        ' to the same SlabType.
        RalderixTabControl1.SelectTabPage(SlabTypeString)
        RalderixLabel2.Text = SlabTypeString
    End Sub
    Private Sub SetInterface_ConcreteType()
        Select Case lsd.ConcreteType
            Case FVSMain.ConcreteTypes.Normal
                RalderixRadioButton1.Checked = True
            Case FVSMain.ConcreteTypes.Lightweight
                RalderixRadioButton2.Checked = True
        End Select
    End Sub
    Private Sub SetInterface_ProfileType()
        RalderixComboBox1.SelectItem(lsd.DeckProfile.Name)
    End Sub
    Private Sub SetInterface_ConstructionType()
        Select Case lsd.ConstructionType
            Case FVSMain.ConstructionTypes.Solid
                RalderixRadioButton3.Checked = True
                ' The plank inputs only apply to precast composite construction, so they are
                ' disabled for solid slabs. Their values stay in lsd.
                PlankThickness.Enabled = False
                PlankWeight.Enabled = False
            Case FVSMain.ConstructionTypes.PrecastComposite
                RalderixRadioButton4.Checked = True
                PlankThickness.Enabled = True
                PlankWeight.Enabled = True
        End Select
    End Sub
    Private Sub SetInterface_CalculateDynamicInertia()
        RalderixCheckBox1.Checked = lsd.CalculateDynamicInertia
        ' The inertia box is only editable when the inertia is not calculated.
        RalderixTextbox2.Enabled = Not lsd.CalculateDynamicInertia
    End Sub
    Private Sub SetInterface_DynamicInertia()
        RalderixTextbox2.Text = lsd.DynamicInertia
        RalderixTextbox2.DefaultValue = lsd.DynamicInertia
    End Sub

    Private Sub RalderixTabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RalderixTabControl1.SelectedIndexChanged
        ' Tab titles must match the strings in SetInterface_BeamType exactly. A tab with any other
        ' title leaves SlabType unchanged but still updates the label.
        Select Case RalderixTabControl1.SelectedTab.Text
            Case "Composite Metal Deck"
                lsd.SlabType = FVSMain.SlabTypes.Composite_Metal
            Case "Concrete"
                lsd.SlabType = FVSMain.SlabTypes.Concrete
        End Select
        RalderixLabel2.Text = RalderixTabControl1.SelectedTab.Text
        ' Re-applies the plank box enabling after switching tabs.
        SetInterface_ConstructionType()
    End Sub

    Private Sub RalderixComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RalderixComboBox1.SelectedIndexChanged
        Dim Indx As Integer
        ' The index is used directly in every Pdt table, which relies on the combo holding
        ' ProfileNames in their original order.
        Indx = RalderixComboBox1.SelectedIndex
        With lsd.DeckProfile
            .ap = Pdt.ap(Indx)
            .hp = Pdt.hp(Indx)
            .Ixp = Pdt.Ixp(Indx)
            .Name = Pdt.ProfileName(Indx)
            .st = Pdt.st(Indx)
            .tn = Pdt.tn(Indx)
            .VoidArea = Pdt.VoidArea(Indx)
            .wcr = Pdt.wcr(Indx)
            .wt = Pdt.wt(Indx)
            .wtr = Pdt.wtr(Indx)
            .yp = Pdt.yp(Indx)
        End With
    End Sub

    Private Sub RalderixRadioButton1_CheckedChanged(sender As Object, e As EventArgs) Handles RalderixRadioButton1.CheckedChanged
        ' CheckedChanged fires on both the button being cleared and the one being set, so only the
        ' newly checked button updates lsd. The same holds for the three handlers below.
        If sender.checked Then
            lsd.ConcreteType = FVSMain.ConcreteTypes.Normal
        End If
    End Sub

    Private Sub RalderixRadioButton2_CheckedChanged(sender As Object, e As EventArgs) Handles RalderixRadioButton2.CheckedChanged
        If sender.checked Then
            lsd.ConcreteType = FVSMain.ConcreteTypes.Lightweight
        End If
    End Sub

    Private Sub RalderixRadioButton3_CheckedChanged(sender As Object, e As EventArgs) Handles RalderixRadioButton3.CheckedChanged
        If sender.checked Then
            lsd.ConstructionType = FVSMain.ConstructionTypes.Solid
            SetInterface_ConstructionType()
        End If
    End Sub

    Private Sub RalderixRadioButton4_CheckedChanged(sender As Object, e As EventArgs) Handles RalderixRadioButton4.CheckedChanged
        If sender.checked Then
            lsd.ConstructionType = FVSMain.ConstructionTypes.PrecastComposite
            SetInterface_ConstructionType()
            ' Moves the user straight to the plank thickness, which now matters for the 50 mm
            ' cover check.
            PlankThickness.Focus()
        End If
    End Sub

    Private Sub RalderixTextbox1_Validated(sender As Object, e As EventArgs) Handles RalderixTextbox1.Validated
        ' Only text the control reports as valid is stored. The assignment converts the text
        ' implicitly to the numeric property, so invalid text leaves the previous value in lsd.
        If RalderixTextbox1.Valid = True Then
            lsd.SlabDepth = sender.Text
        End If
    End Sub

    Private Sub RalderixCheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles RalderixCheckBox1.CheckedChanged
        ' Read late-bound from sender, then the inertia box is enabled or disabled to match.
        lsd.CalculateDynamicInertia = sender.checked
        SetInterface_CalculateDynamicInertia()
    End Sub

    Private Sub RalderixTextbox2_Validated(sender As Object, e As EventArgs) Handles RalderixTextbox2.Validated
        If RalderixTextbox2.Valid = True Then
            lsd.DynamicInertia = sender.text
        End If
    End Sub

    Private Sub FrmSlabDetials_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter is turned into Tab so that Enter moves to the next field and triggers its
        ' validation.
        If e.KeyChar() = Chr(13) Then
            My.Computer.Keyboard.SendKeys("{TAB}")
        End If
    End Sub

    Private Sub PlankThickness_Validated(sender As Object, e As EventArgs) Handles PlankThickness.Validated
        If PlankThickness.Valid = True Then
            lsd.PlankThickness = PlankThickness.Text
        End If
    End Sub

    Private Sub PlankWeight_Validated(sender As Object, e As EventArgs) Handles PlankWeight.Validated
        If PlankWeight.Valid = True Then
            lsd.PlankWeight = PlankWeight.Text
        End If
    End Sub

    Private Sub General_Validator(sender As Object, e As EventArgs)
        Try
            ' Controls that opt out of validation, such as a cancel button, skip the checks. Late
            ' binding throws for senders without CausesValidation, and the empty Catch lets those
            ' fall through to the check.
            If sender.CausesValidation = False Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        ValidateTextboxes()
    End Sub
    Private Sub ValidateTextboxes()
        ' A true flag marks a GotFocus caused by the refocusing below. It is consumed once and
        ' skips the checks.
        If DoNotValidateFlag = True Then
            DoNotValidateFlag = False
        ElseIf RalderixTextbox1.ControlValidated = True AndAlso RalderixTextbox1.Valid = False Then
            ' The flag is set before Focus so the nested GotFocus returns early. It is set again
            ' after Focus because that nested call cleared it, so the next GotFocus is ignored as
            ' well.
            DoNotValidateFlag = True
            RalderixTextbox1.Focus()
            DoNotValidateFlag = True
            RalderixTextbox1.DisplayErrorDialog()
        Else
            RalderixTextbox1.ControlValidated = False
            If RalderixTextbox2.ControlValidated = True AndAlso RalderixTextbox2.Valid = False Then
                DoNotValidateFlag = True
                RalderixTextbox2.Focus()
                DoNotValidateFlag = True
                RalderixTextbox2.DisplayErrorDialog()
            Else
                RalderixTextbox2.ControlValidated = False
                If PlankThickness.ControlValidated = True AndAlso PlankThickness.Valid = False Then
                    DoNotValidateFlag = True
                    PlankThickness.Focus()
                    DoNotValidateFlag = True
                    PlankThickness.DisplayErrorDialog()
                Else
                    PlankThickness.ControlValidated = False
                    If PlankWeight.ControlValidated = True AndAlso PlankWeight.Valid = False Then
                        DoNotValidateFlag = True
                        PlankWeight.Focus()
                        DoNotValidateFlag = True
                        PlankWeight.DisplayErrorDialog()
                    Else
                        PlankWeight.ControlValidated = False
                    End If
                End If
            End If
        End If
    End Sub

End Class
