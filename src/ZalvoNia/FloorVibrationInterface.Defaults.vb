' Sets up and drives part of the main floor-vibration form: it builds a set of default beam, slab,
' loading, design, column and row values and copies them into the FVS model, and it wires the
' form's buttons, menus and check boxes to dialogs, help and web pages. SetDefaults fills the Def*
' structures from fixed numbers and from section and profile lookups, and InitializeFVS then
' copies those structures into FVS, calling SetColumnToDefaults and SetRowToDefaults once per bay.
' Change events from Project and FVS mark the form as having unsaved changes and can log each
' change. ValidateTextboxes checks six text boxes in a fixed order and stops at the first bad one,
' so only one error dialog appears at a time.
Imports ZalvoNia.FVSMain

Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Builds a file URL from the application's install folder plus the Help subfolder, so the help
    ''' file is found wherever the program is installed. The menu item and the toolbar button share
    ''' this handler.
    ''' </summary>
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click, HelpToolStripButton.Click
        'This will generate a help window which will find the table of contents rather than go to the cover page.
        Help.ShowHelp(Me, "file://" & My.Application.Info.DirectoryPath & "\Help\" & "Vibrationhelp.chm")
    End Sub

    Private Sub RalderixButtonOpenProjectDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RalderixButtonOpenProjectDetails.Click
        Dim Form1 As Form_ProjectDetails
        ' The dialog is given the same Project instance, so edits made in it act on the form's
        ' project directly and raise Project.InputValueUpdated here.
        Form1 = New Form_ProjectDetails(Project)
        Form1.ShowDialog()
        ' ShowDialog is modal, so this line runs only after the dialog closes, putting the button
        ' back to its standard visual-style background.
        RalderixButtonOpenProjectDetails.UseVisualStyleBackColor = True
    End Sub

    Private Sub Project_InputValueUpdated(PropertyName As String, FromValue As String, ToValue As String) Handles Project.InputValueUpdated
        ' The unsaved flag is set on every change, whether or not the change is logged.
        UnsavedChangesFlag = True

        If ReportEvents Then
            ' Underscores in the old and new values become spaces, so a value such as
            ' "One_secondary_beam" is logged as "One secondary beam". The FVS handler below logs
            ' its values unchanged.
            LORVARA.eh.AddNewEvent("The value of Project " & PropertyName & " was changed from """ & Replace(FromValue, "_", " ") & """ to """ & Replace(ToValue, "_", " ") & """")
        End If
    End Sub

    Private Sub FVS_InputValueUpdated(PropertyName As String, FromValue As String, ToValue As String) Handles FVS.InputValueUpdated
        UnsavedChangesFlag = True
        If ReportEvents Then
            LORVARA.eh.AddNewEvent("The value of " & PropertyName & " was changed from """ & FromValue & """ to """ & ToValue & """")
        End If
    End Sub

    Private Sub RalderixCheckBox3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixCheckBox3.CheckedChanged
        ' The guard means ticking the box before eh exists does nothing. eh_HideClick below
        ' unticks the box, which comes back through here and sets Visible to False, so the two
        ' stay in step.
        If eh IsNot Nothing Then eh.Visible = RalderixCheckBox3.Checked
    End Sub

    Private Sub RalderixButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixButton1.Click
        ' Import runs first so that SetInterface_BeamDetails shows the imported values and not the
        ' ones in place before.
        Import()
        SetInterface_BeamDetails()
    End Sub

    Private Sub RalderixButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixButton2.Click
        ' The slab dialog gets both FVS and PD and is owned by this form, so it stays on top and
        ' blocks the main form until closed.
        Dim SlabDetailsForm As New FrmSlabDetials(FVS, PD)
        SlabDetailsForm.ShowDialog(Me)
    End Sub

    Private Sub RalderixButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixButton3.Click
        Dim LoadingsForm As New FrmLoadings(FVS)
        LoadingsForm.ShowDialog(Me)
    End Sub

    Private Sub eh_HideClick() Handles eh.HideClick
        ' Changing Checked raises RalderixCheckBox3_CheckedChanged, which does the actual hiding.
        RalderixCheckBox3.Checked = False
    End Sub

    Private Sub RalderixTextbox6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles RalderixTextbox6.Validated
        ' The text is copied only when the box reports a valid value. An invalid entry leaves the
        ' damping ratio in FVS unchanged. The assignment relies on Visual Basic's implicit
        ' string-to-number conversion.
        If RalderixTextbox6.Valid Then
            'If the damping ratio, percent of critical damping, changes, then just change the value used in FVS to calculate the response factor.
            FVS.FVSDesignCriteria.DampingRatio = RalderixTextbox6.Text
        End If
    End Sub

    Private Sub LORVARAButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LORVARAButton.Click
        'From:
        'http://stackoverflow.com/questions/10105/opening-website-from-a-vb-chm-help-file
        'I'm opening the website
        'User should never see a broken link!!

        Try
            ' Starting a process with a web address hands it to the shell, which opens the default
            ' browser. If that throws, the browser executable is launched by name with the address
            ' as its argument. If that also fails, a message box tells the user instead of the
            ' exception leaving the handler.
            System.Diagnostics.Process.Start("http://www.construction-institute.example/")
        Catch ex As Exception
            'If this fails, try calling iexplore explicitly, does work in VB.net winforms
            Try
                System.Diagnostics.Process.Start("iexplore.exe", "http://www.construction-institute.example/")
            Catch ex2 As Exception
                MsgBox("Unable to open: http://www.construction-institute.example/ web page.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End Try
        End Try

    End Sub

    Private Sub DalrezoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DalrezoButton.Click
        'From:
        'http://stackoverflow.com/questions/10105/opening-website-from-a-vb-chm-help-file
        'I'm opening the website
        'User should never see a broken link!!

        Try
            ' Same three-step fallback as LORVARAButton_Click: the default browser first, then the
            ' browser executable by name, then a message box.
            System.Diagnostics.Process.Start("http://www.beam-maker.example/")
        Catch ex As Exception
            'If this fails, try calling iexplore explicitly, does work in VB.net winforms
            Try
                System.Diagnostics.Process.Start("iexplore.exe", "http://www.beam-maker.example/")
            Catch ex2 As Exception
                MsgBox("Unable to open: http://www.beam-maker.example/ web page.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End Try
        End Try

    End Sub

    Private Sub ElvaLorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ElvaLorButton.Click
        'From:
        'http://stackoverflow.com/questions/10105/opening-website-from-a-vb-chm-help-file
        'I'm opening the website
        'User should never see a broken link!!

        Try
            ' Same three-step fallback as the other web buttons, for this button's own address.
            System.Diagnostics.Process.Start("http://www.design-library.example/")
        Catch ex As Exception
            'If this fails, try calling iexplore explicitly, does work in VB.net winforms
            Try
                System.Diagnostics.Process.Start("iexplore.exe", "http://www.design-library.example/")
            Catch ex2 As Exception
                MsgBox("Unable to open: http://www.design-library.example/ web page.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End Try
        End Try

    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        Dim fopt As New Form_WebUpdateOptions
        ' The update-options dialog is modal. Its result is read only after it closes, and Yes is
        ' taken as a request to shut the main form.
        fopt.ShowDialog()

        If fopt.DialogResult = Windows.Forms.DialogResult.Yes Then
            'Terminate the program
            Me.Close()
        End If
    End Sub

    Private Sub FENVAVIAButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FENVAVIAButton.Click
        'From:
        'http://stackoverflow.com/questions/10105/opening-website-from-a-vb-chm-help-file
        'I'm opening the website
        'User should never see a broken link!!

        Try
            ' This button opens the same address as DalrezoButton_Click, with the same fallback
            ' steps.
            System.Diagnostics.Process.Start("http://www.beam-maker.example/")
        Catch ex As Exception
            'If this fails, try calling iexplore explicitly, does work in VB.net winforms
            Try
                System.Diagnostics.Process.Start("iexplore.exe", "http://www.beam-maker.example/")
            Catch ex2 As Exception
                MsgBox("Unable to open: http://www.beam-maker.example/ web page.", MsgBoxStyle.Information, "Dalrezo Cell-Vibe")
            End Try
        End Try
    End Sub

    Public Function VersionIsFrom(ByVal CompareVersionMajor As Integer, ByVal CompareVersionMinor As Integer, ByVal CompareVersionBuild As Integer, ByVal CompareVersionRevision As Integer, ByVal FileVersionMajor As Integer, ByVal FileVersionMinor As Integer, ByVal FileVersionBuild As Integer, ByVal FileVersionRevision As Integer) As Boolean
        Dim Result As Boolean

        'Version from is compared. that is, smaller the Compare numbers and larger the file numbers, the more recent the file.
        Result = False
        If FileVersionMajor > CompareVersionMajor Then
            Result = True
        ElseIf FileVersionMajor = CompareVersionMajor And FileVersionMinor > CompareVersionMinor Then
            Result = True
        ElseIf FileVersionMajor = CompareVersionMajor And FileVersionMinor = CompareVersionMinor And FileVersionBuild > CompareVersionBuild Then
            Result = True
        ElseIf FileVersionMajor = CompareVersionMajor And FileVersionMinor = CompareVersionMinor And FileVersionBuild = CompareVersionBuild And FileVersionRevision >= CompareVersionRevision Then
            Result = True
        End If

        VersionIsFrom = Result
    End Function

    ''' <summary>
    ''' CBSbcos is enabled when the combo is off its first entry or RalderixCheckBox1 is ticked.
    ''' </summary>
    Private Sub SetCbSbCosEnabled()
        ' A SelectedIndex of -1 (no selection) also counts as being off the first entry and
        ' enables the box.
        If RalderixComboBox1.SelectedIndex <> 0 Then
            CBSbcos.Enabled = True
        Else
            If RalderixCheckBox1.Checked Then
                CBSbcos.Enabled = True
            Else
                CBSbcos.Enabled = False
                ' The box is cleared as it is disabled, so it cannot stay ticked while the user is
                ' unable to change it.
                CBSbcos.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills only the Def* structures and two text-box defaults; nothing is copied into FVS here.
    ''' InitializeFVS reads these structures, so the values it copies are the ones set here only if
    ''' this method runs first.
    ''' </summary>
    Public Sub SetDefaults()
        DefaultNumberofBaysX = 4
        DefaultNumberofBaysY = 1

        'Beams
        DefBeamProps.Type = BeamTypes.CellBeam
        DefBeamProps.Composite = True
        DefBeamProps.SecondaryBeamArrangement = SecondaryBeamArrangements.One_secondary_beam
        DefBeamProps.SecondaryBeamContinuousOverSupport = True
        DefBeamProps.PrimaryEdgeBeamsSupportingCladding = True

        'Deck data
        DefSlabProps.Type = SlabTypes.Composite_Metal
        DefSlabProps.ConcreteType = ConcreteTypes.Normal
        DefSlabProps.ConstructionType = ConstructionTypes.PrecastComposite
        DefSlabProps.PlankThickness = 75 'mm
        DefSlabProps.PlankWeight = 1.8 'kN/m2
        DefSlabProps.Depth = 130 'mm
        DefSlabProps.CalculateDynamicInertia = True 'option to calculate rather than use value from textbox
        DefSlabProps.DynamicInertia = 0

        Dim pnum As Long
        ' A negative index is treated as "not found" and falls back to entry 0 of PD, so the deck
        ' fields below are always read from some entry.
        pnum = PD.IndexByName("Holorib/1.2")
        If pnum < 0 Then
            pnum = 0
        End If

        'Default profile is Holorib/1.2
        With DefSlabProps
            .Deck_ap = PD.ap(pnum)
            .Deck_hp = PD.hp(pnum)
            .Deck_Ixp = PD.Ixp(pnum)
            .Deck_Name = PD.ProfileName(pnum)
            .Deck_st = PD.st(pnum)
            .Deck_tn = PD.tn(pnum)
            .Deck_VoidArea = PD.VoidArea(pnum)
            .Deck_wcr = PD.wcr(pnum)
            .Deck_wt = PD.wt(pnum)
            .Deck_wtr = PD.wtr(pnum)
            .Deck_yp = PD.yp(pnum)
        End With

        'Loadings
        DefLoadingsProps.CeilingServicesFinishes = 0.9
        DefLoadingsProps.ImposedLoadOccupation = 3.5 'kN per square meter 
        DefLoadingsProps.ImposedLoadsPartitions = 1

        'Design criteria
        DefDesignProps.DampingRatioDescription = "Partitions interrupt mode of vibration"
        DefDesignProps.DampingRatio = 4.5 'percent of critical damping
        DefDesignProps.WeightingRatioDescription = "General areas (e.g. offices)"
        DefDesignProps.Axis = "Z"

        'Columns
        DefColProps.Span = 6
        DefColProps.Depth = 457 'mm

        DefColProps.CalculateDeflection = True
        DefColProps.Deflection = 0

        Dim TopsectionNum As Long
        ' A missing section falls back to entry 0 of SM. Both the top and the bottom of the column
        ' are then taken from this one section.
        TopsectionNum = SM.IndexByName("UB 457x152x52")
        If TopsectionNum < 0 Then
            TopsectionNum = 0
        End If

        With DefColProps
            .Top_SectionName = SM(TopsectionNum).Name
            .Top_Advanced = SM(TopsectionNum).AdvancedSection
            .Top_b = SM(TopsectionNum).Width
            .Top_h = SM(TopsectionNum).Depth
            .Top_root = SM(TopsectionNum).RootRadius
            .Top_tflange = SM(TopsectionNum).FlangeThickness
            .Top_tweb = SM(TopsectionNum).WebThickness

            .Bottom_SectionName = SM(TopsectionNum).Name
            .Bottom_Advanced = SM(TopsectionNum).AdvancedSection
            .Bottom_b = SM(TopsectionNum).Width
            .Bottom_h = SM(TopsectionNum).Depth
            .Bottom_root = SM(TopsectionNum).RootRadius
            .Bottom_tflange = SM(TopsectionNum).FlangeThickness
            .Bottom_tweb = SM(TopsectionNum).WebThickness
        End With

        'Rows
        DefRowProps.Span = 14.9
        DefRowProps.Depth = 656.1

        ' The row span and depth become the text boxes' default values as well, so those boxes and
        ' DefRowProps start from the same numbers.
        RalderixTextbox3.DefaultValue = DefRowProps.Span
        RalderixTextbox5.DefaultValue = DefRowProps.Depth

        DefRowProps.CalculateDeflection = True
        DefRowProps.Deflection = 0

        ' The top section of the rows uses the same lookup and index-0 fallback as the columns.
        TopsectionNum = SM.IndexByName("UB 457x152x52")
        If TopsectionNum < 0 Then
            TopsectionNum = 0
        End If

        With DefRowProps

            .Top_SectionName = SM(TopsectionNum).Name
            .Top_Advanced = SM(TopsectionNum).AdvancedSection
            .Top_b = SM(TopsectionNum).Width
            .Top_h = SM(TopsectionNum).Depth
            .Top_root = SM(TopsectionNum).RootRadius
            .Top_tflange = SM(TopsectionNum).FlangeThickness
            .Top_tweb = SM(TopsectionNum).WebThickness
        End With

        Dim BottomsectionNum As Long
        BottomsectionNum = SM.IndexByName("UB 533x210x82")
        ' The bottom section falls back differently from the top. If its name is not found, it
        ' copies every top field instead of using entry 0, so the row ends up with identical top
        ' and bottom sections.
        If BottomsectionNum < 0 Then
            With DefRowProps
                .Bottom_SectionName = .Top_SectionName
                .Bottom_Advanced = .Top_Advanced
                .Bottom_b = .Top_b
                .Bottom_h = .Top_h
                .Bottom_root = .Top_root
                .Bottom_tflange = .Top_tflange
                .Bottom_tweb = .Top_tweb
            End With
        Else
            With DefRowProps

                .Bottom_SectionName = SM(BottomsectionNum).Name
                .Bottom_Advanced = SM(BottomsectionNum).AdvancedSection
                .Bottom_b = SM(BottomsectionNum).Width
                .Bottom_h = SM(BottomsectionNum).Depth
                .Bottom_root = SM(BottomsectionNum).RootRadius
                .Bottom_tflange = SM(BottomsectionNum).FlangeThickness
                .Bottom_tweb = SM(BottomsectionNum).WebThickness
            End With
        End If

    End Sub

    Private Sub InitializeFVS()
        ' The bay counts are set first, because the loops at the end of this method and the bounds
        ' checks in SetColumnToDefaults and SetRowToDefaults all read them. With the defaults of 4
        ' and 1, columns 0 to 3 and row 0 are filled.
        FVS.FVSNumberofBaysX = DefaultNumberofBaysX
        FVS.FVSNumberofBaysY = DefaultNumberofBaysY

        'Setup the row and column data based on the default row and column data.
        Dim rcnum As Long
        'Beams
        'FVS.BeamType is set depending on the type of program called. CellBeam = normal vibration designer.
        Select Case StartedAs
            Case ZalvoNia.StartMode.Cellbeam
                FVS.FVSBeamArrangements.BeamType = BeamTypes.CellBeam
                'Setup column and rows for a Cellbeam type program.
                'For now, this is just a copy across.
                FVS.FVSBeamArrangements.Composite = DefBeamProps.Composite
                FVS.FVSBeamArrangements.SecondaryBeamArrangement = DefBeamProps.SecondaryBeamArrangement
                FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = DefBeamProps.SecondaryBeamContinuousOverSupport
                FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = DefBeamProps.PrimaryEdgeBeamsSupportingCladding
            ' FENVAVIA mode ignores the default beam arrangement: it always has no secondary beams and
            ' is never composite, whatever DefBeamProps holds.
            Case ZalvoNia.StartMode.FENVAVIA
                FVS.FVSBeamArrangements.BeamType = BeamTypes.FENVAVIA
                'Setup column and rows for a FENVAVIA type program.
                FVS.FVSBeamArrangements.SecondaryBeamArrangement = SecondaryBeamArrangements.No_secondary_beams
                ' With no secondary beams the arrangement is forced non-composite, whatever
                ' DefBeamProps.Composite holds.
                FVS.FVSBeamArrangements.Composite = False 'No secondary beams mean cannot be composite.
                FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = DefBeamProps.SecondaryBeamContinuousOverSupport
                FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = DefBeamProps.PrimaryEdgeBeamsSupportingCladding
            ' Any other start mode takes the beam type from DefBeamProps as well as the rest of
            ' the arrangement, unlike the two modes above, which fix the type.
            Case Else
                FVS.FVSBeamArrangements.BeamType = DefBeamProps.Type
                FVS.FVSBeamArrangements.Composite = DefBeamProps.Composite
                FVS.FVSBeamArrangements.SecondaryBeamArrangement = DefBeamProps.SecondaryBeamArrangement
                FVS.FVSBeamArrangements.SecondaryBeamContinuousOverSupport = DefBeamProps.SecondaryBeamContinuousOverSupport
                FVS.FVSBeamArrangements.PrimaryEdgeBeamsSupportingCladding = DefBeamProps.PrimaryEdgeBeamsSupportingCladding
        End Select

        'Slab
        With FVS.FVSSlabDetails
            .CalculateDynamicInertia = DefSlabProps.CalculateDynamicInertia
            .ConcreteType = DefSlabProps.ConcreteType
            .ConstructionType = DefSlabProps.ConstructionType
            ' The deck profile is copied field by field from the values SetDefaults read out of
            ' PD.
            With .DeckProfile
                .ap = DefSlabProps.Deck_ap
                .hp = DefSlabProps.Deck_hp
                .Ixp = DefSlabProps.Deck_Ixp
                .Name = DefSlabProps.Deck_Name
                .st = DefSlabProps.Deck_st
                .tn = DefSlabProps.Deck_tn
                .VoidArea = DefSlabProps.Deck_VoidArea
                .wcr = DefSlabProps.Deck_wcr
                .wt = DefSlabProps.Deck_wt
                .wtr = DefSlabProps.Deck_wtr
                .yp = DefSlabProps.Deck_yp
            End With 'Default Profile.
            .DynamicInertia = DefSlabProps.DynamicInertia
            .PlankThickness = DefSlabProps.PlankThickness
            .PlankWeight = DefSlabProps.PlankWeight
            .SlabDepth = DefSlabProps.Depth
            .SlabType = DefSlabProps.Type
        End With

        'Loadings
        With FVS.FVSLoadings
            .CeilingServicesFinishes = DefLoadingsProps.CeilingServicesFinishes
            .ImposedLoadOccupation = DefLoadingsProps.ImposedLoadOccupation
            .ImposedLoadsPartitions = DefLoadingsProps.ImposedLoadsPartitions
        End With

        'Design criteria
        With FVS.FVSDesignCriteria
            .Axis = DefDesignProps.Axis
            .DampingRatio = DefDesignProps.DampingRatio
            .DampingRatioDescription = DefDesignProps.DampingRatioDescription
            .WeightingRatioDescription = DefDesignProps.WeightingRatioDescription
        End With

        'In here go through and complete all the columns and the rows. 
        For rcnum = 0 To FVS.FVSNumberofBaysX - 1
            SetColumnToDefaults(rcnum)
        Next

        For rcnum = 0 To FVS.FVSNumberofBaysY - 1
            SetRowToDefaults(rcnum)
        Next

    End Sub

    ''' <summary>
    ''' An index outside 0 to FVSNumberofBaysX - 1 is ignored quietly. This lets a caller pass any
    ''' index without raising an error here.
    ''' </summary>
    Private Sub SetColumnToDefaults(ByVal ColumnIndex As Long)
        'Set up a column in FVS from default settings.

        If ColumnIndex < 0 Or ColumnIndex > FVS.FVSNumberofBaysX - 1 Then Exit Sub

        With FVS.FVSColumn(ColumnIndex)
            .CalculateDeflection = DefColProps.CalculateDeflection
            .Deflection = DefColProps.Deflection
            .Depth = DefColProps.Depth
            With .SectionBot
                .Advanced = DefColProps.Bottom_Advanced
                .b = DefColProps.Bottom_b
                .h = DefColProps.Bottom_h
                .root = DefColProps.Bottom_root
                .SectionName = DefColProps.Bottom_SectionName
                ' The section type is the first two characters of the name, in upper case. For
                ' example, "UB 457x152x52" gives "UB". A name shorter than two characters gives
                ' whatever characters it has.
                .SectionType = UCase(Mid(DefColProps.Bottom_SectionName, 1, 2))
                .tflange = DefColProps.Bottom_tflange
                .tweb = DefColProps.Bottom_tweb
            End With

            With .SectionTop
                .Advanced = DefColProps.Top_Advanced
                .b = DefColProps.Top_b
                .h = DefColProps.Top_h
                .root = DefColProps.Top_root
                .SectionName = DefColProps.Top_SectionName
                .SectionType = UCase(Mid(DefColProps.Top_SectionName, 1, 2))
                .tflange = DefColProps.Top_tflange
                .tweb = DefColProps.Top_tweb
            End With
            .Span = DefColProps.Span
        End With

    End Sub

    ''' <summary>
    ''' Mirrors SetColumnToDefaults, with the bounds taken from FVSNumberofBaysY and the values from
    ''' DefRowProps. Its top and bottom sections can differ, because SetDefaults may pick a
    ''' different bottom section.
    ''' </summary>
    Private Sub SetRowToDefaults(ByVal RowIndex As Long)
        'Set up a row in FVS from default settings.

        If RowIndex < 0 Or RowIndex > FVS.FVSNumberofBaysY - 1 Then Exit Sub


        With FVS.FVSRow(RowIndex)
            .CalculateDeflection = DefRowProps.CalculateDeflection
            .Deflection = DefRowProps.Deflection
            .Depth = DefRowProps.Depth
            With .SectionBot
                .Advanced = DefRowProps.Bottom_Advanced
                .b = DefRowProps.Bottom_b
                .h = DefRowProps.Bottom_h
                .root = DefRowProps.Bottom_root
                .SectionName = DefRowProps.Bottom_SectionName
                ' Same two-character type rule as for columns, applied to the bottom and top
                ' section names separately.
                .SectionType = UCase(Mid(DefRowProps.Bottom_SectionName, 1, 2))
                .tflange = DefRowProps.Bottom_tflange
                .tweb = DefRowProps.Bottom_tweb
            End With

            With .SectionTop
                .Advanced = DefRowProps.Top_Advanced
                .b = DefRowProps.Top_b
                .h = DefRowProps.Top_h
                .root = DefRowProps.Top_root
                .SectionName = DefRowProps.Top_SectionName
                .SectionType = UCase(Mid(DefRowProps.Top_SectionName, 1, 2))
                .tflange = DefRowProps.Top_tflange
                .tweb = DefRowProps.Top_tweb
            End With
            .Span = DefRowProps.Span
        End With
    End Sub

#Region "Validation"
    ''' <summary>
    ''' The signature matches the standard event-handler shape, so one routine can be attached to
    ''' the validation events of several controls. Every one of them re-runs the full check.
    ''' </summary>
    Private Sub General_Validator(sender As Object, e As EventArgs)
        ValidateTextboxes()
    End Sub

    ''' <summary>
    ''' The boxes are checked in a fixed order, 1 to 6. The first one that has been validated and is
    ''' invalid gets focus and an error dialog, and the method stops there. Boxes later in the order
    ''' are not looked at, and their ControlValidated state is left as it is until a later call.
    ''' </summary>
    Private Sub ValidateTextboxes()
        'When invalid data is in one of the boxes, focus goes back to that box
        'so that only one error message is shown.

        If DoNotValidateFlag Then DoNotValidateFlag = False : Exit Sub

        If RalderixTextbox1.ControlValidated AndAlso RalderixTextbox1.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox1.Focus()
            DoNotValidateFlag = True
            RalderixTextbox1.DisplayErrorDialog()
            Exit Sub
        Else
            ' A box that passes, or has not been validated yet, has its ControlValidated reset, so
            ' it is checked again only after it validates anew.
            RalderixTextbox1.ControlValidated = False
        End If

        If RalderixTextbox2.ControlValidated AndAlso RalderixTextbox2.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox2.Focus()
            DoNotValidateFlag = True
            RalderixTextbox2.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox2.ControlValidated = False
        End If

        If RalderixTextbox3.ControlValidated AndAlso RalderixTextbox3.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox3.Focus()
            DoNotValidateFlag = True
            RalderixTextbox3.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox3.ControlValidated = False
        End If

        If RalderixTextbox4.ControlValidated AndAlso RalderixTextbox4.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox4.Focus()
            DoNotValidateFlag = True
            RalderixTextbox4.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox4.ControlValidated = False
        End If

        If RalderixTextbox5.ControlValidated AndAlso RalderixTextbox5.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox5.Focus()
            DoNotValidateFlag = True
            RalderixTextbox5.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox5.ControlValidated = False
        End If

        If RalderixTextbox6.ControlValidated AndAlso RalderixTextbox6.Valid = False Then
            DoNotValidateFlag = True
            RalderixTextbox6.Focus()
            DoNotValidateFlag = True
            RalderixTextbox6.DisplayErrorDialog()
            Exit Sub
        Else
            RalderixTextbox6.ControlValidated = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' On return, cbx_fenvavia_FiletoImport is either "" (nothing chosen in the dialog) or the path of
    ''' a temp file holding the CBX text. The file stays on disk for the caller to import.
    ''' </summary>
    Private Sub LoadFrom_Cbxx_USFX(ByVal cbxxFileName As String, ByRef iSECdesignCode As Boolean, ByRef cbx_fenvavia_FiletoImport As String)
        ' When the dialog returns no CBX text, iSECdesignCode is not assigned, so the caller's
        ' ByRef variable keeps the value it came in with.
        Dim f As Global.Lorvara.GUI.CellVibCbxxWin.frmMain

        ' The wait cursor covers the whole modal dialog and is restored only after the dialog has
        ' been disposed.
        Me.Cursor = Cursors.WaitCursor

        f = New Global.Lorvara.GUI.CellVibCbxxWin.frmMain(cbxxFileName)
        f.ShowDialog(Me)

        cbx_fenvavia_FiletoImport = ""
        If f.CBX <> "" Then
            ' GetTempFileName creates a new empty file with a unique name. The CBX text is written
            ' into it and the writer closed before the path is handed back, so the caller can open
            ' the file straight away.
            Dim tf As String = IO.Path.GetTempFileName
            Dim sw As New IO.StreamWriter(tf)
            sw.Write(f.CBX)
            sw.Close()
            cbx_fenvavia_FiletoImport = tf

            iSECdesignCode = f.ISECDesign
        End If
        ' The dialog's results are read before it is disposed, because its CBX and ISECDesign
        ' values are not used after this point.
        f.Dispose()

        Me.Cursor = Cursors.Default

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose runs even if disposing the
        ' component container throws. The DebuggerNonUserCode attribute makes the debugger step
        ' over this method.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
