' Keeps the selected row or column beam in the FVS model in step with the section-type,
' section-name, span, depth and deflection controls. It also imports one beam, along with global
' arrangement, loading and slab settings, from a DataImport. Control events funnel into
' UpdateRowColumnProperties, which reads the controls and writes them into FVS.FVSRow or
' FVS.FVSColumn at mEditingBay, taking section geometry from SM's UB or UC tables. The shared
' mBeamInterfaceSetting flag is raised whenever code itself changes a combo box, so the
' SelectedIndexChanged events that follow do not write half-updated selections into the model.
' ImportData compares imported global values with the model, asks once per call whether to
' overwrite them, and then copies the beam into the row or column chosen by the position's
' direction.
Imports LORVARA.GUI.CellVibCbxxWin
Partial Public Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Section catalogue built from the application directory path; when geometry is copied into a
    ''' beam, its UB and UC tables are indexed by the section-name combo boxes' selected index.
    ''' </summary>
    Public SM As New SectionManager(My.Application.Info.DirectoryPath)
    Public PD As New ProfilesData(My.Application.Info.DirectoryPath)

    ''' <summary>
    ''' Index of the beam being edited, passed to FVS.FVSRow or FVS.FVSColumn without a range check;
    ''' it starts at -1.
    ''' </summary>
    Private mEditingBay As Integer = -1
    ''' <summary>
    ''' Chooses the collection that mEditingBay indexes: True edits FVS.FVSColumn (X-direction
    ''' beams, as in ImportData) and False edits FVS.FVSRow (Y-direction beams).
    ''' </summary>
    Private mEditingX As Boolean = True

    Private mCopyBeamProperties As Boolean = False
    Private ClipBoardPosition As Long = -1

    Private SelectedColumn As Integer = -1
    Private SelectedRow As Integer = 0
    Private WithEvents FVgr As New FVGraphics(20, 20)

    'Details about a the current FENVAVIA Solution set of calculations (from main FENVAVIA Module)
    Public WithEvents Project As New ProjectDetails
    ''' <summary>
    ''' Calculation model whose rows, columns, beam arrangements, loadings and slab details are the
    ''' target of both the control edits and ImportData.
    ''' </summary>
    Public WithEvents FVS As New FVSMain

    ''' <summary>
    ''' Starts with no unsaved changes, no successful import and no save file name, and both file
    ''' dialogs open in the user's Documents folder; the first beam shown is a Y-direction position
    ''' built from Point(-1, 0).
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        DoNotDisplayHelpFlag = False
        SetDefaults()
        ImportSuccessfulFlag = False
        UnsavedChangesFlag = False
        mFirstDataImport = True
        SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\"
        SaveFileName = ""
        ShowBeamDetails(New BeamPositionInfo(BeamDirection.Y, New System.Drawing.Point(-1, 0)))
        DoNotValidateFlag = False
    End Sub

#Region "Forms Functions"

    ''' <summary>
    ''' Writes the edited controls into the current row or column beam. It does nothing while
    ''' mBeamInterfaceSetting is raised or while any of the four section combo boxes is empty. It
    ''' gives any unselected combo its first item and skips writing when every field already
    ''' matches. Any exception, such as CDbl failing on non-numeric text, is caught without a
    ''' message, and assignments made before it stay in place.
    ''' </summary>
    Private Sub UpdateRowColumnProperties()
        If Not mBeamInterfaceSetting Then
            If RalderixComboBox5.Items.Count = 0 Or RalderixComboBox3.Items.Count = 0 Or RalderixComboBox6.Items.Count = 0 Or RalderixComboBox4.Items.Count = 0 Then
                Exit Sub
            End If
            ' Each default selection is made with the guard flag raised, so the
            ' SelectedIndexChanged handlers do not re-enter this method partway through the
            ' defaulting.
            If RalderixComboBox5.SelectedIndex < 0 Then
                mBeamInterfaceSetting = True
                RalderixComboBox5.SelectedIndex = 0
                mBeamInterfaceSetting = False
            End If
            If RalderixComboBox3.SelectedIndex < 0 Then
                mBeamInterfaceSetting = True
                RalderixComboBox3.SelectedIndex = 0
                mBeamInterfaceSetting = False
            End If
            If RalderixComboBox6.SelectedIndex < 0 Then
                mBeamInterfaceSetting = True
                RalderixComboBox6.SelectedIndex = 0
                mBeamInterfaceSetting = False
            End If
            If RalderixComboBox4.SelectedIndex < 0 Then
                mBeamInterfaceSetting = True
                RalderixComboBox4.SelectedIndex = 0
                mBeamInterfaceSetting = False
            End If

            Try
                ' Combo 5 holds the top section type and combo 6 the bottom type; combos 3 and 4
                ' hold the top and bottom section names.
                Dim TopSelectedItem As String = RalderixComboBox5.SelectedItem.ToString
                Dim BottomSelectedItem As String = RalderixComboBox6.SelectedItem.ToString

                ' False targets FVS.FVSRow and True targets FVS.FVSColumn; both branches write the
                ' same fields in the same order.
                If mEditingX = False Then
                    With FVS.FVSRow(mEditingBay)
                        'check for any changes
                        If .Span = CDbl(RalderixTextbox3.Text) AndAlso
                            .CalculateDeflection = RalderixCheckBox2.Checked AndAlso
                            .Deflection = CDbl(RalderixTextbox4.Text) / 1000 AndAlso
                            .Depth = CDbl(RalderixTextbox5.Text) AndAlso
                            .SectionBot.SectionName = RalderixComboBox4.SelectedItem AndAlso
                            .SectionTop.SectionName = RalderixComboBox3.SelectedItem AndAlso
                            .SectionBot.SectionType = BottomSelectedItem AndAlso
                            .SectionTop.SectionType = TopSelectedItem Then
                            ' The deflection is compared after the same /1000 scaling used to
                            ' store it, so an unchanged entry such as 25 matches a stored 0.025
                            ' and the early exit is taken.
                            Exit Sub
                        End If

                        ' Span and depth are stored as typed; the section type strings also decide
                        ' which table the geometry below is read from.
                        .Span = CDbl(RalderixTextbox3.Text)
                        .Depth = CDbl(RalderixTextbox5.Text)
                        .SectionTop.SectionType = RalderixComboBox5.SelectedItem.ToString
                        .SectionTop.SectionName = RalderixComboBox3.SelectedItem.ToString
                        .SectionBot.SectionType = RalderixComboBox6.SelectedItem.ToString
                        .SectionBot.SectionName = RalderixComboBox4.SelectedItem.ToString

                        'transfer the details of the beam sections
                        If .SectionTop.SectionType = "UB" Then
                            ' Geometry is read from SM.UB at the name combo's selected index, so
                            ' that combo's item order must match the UB table's order; any type
                            ' other than "UB" reads SM.UC instead.
                            .SectionTop.Advanced = SM.UB(RalderixComboBox3.SelectedIndex).AdvancedSection
                            .SectionTop.b = SM.UB(RalderixComboBox3.SelectedIndex).Width
                            .SectionTop.h = SM.UB(RalderixComboBox3.SelectedIndex).Depth
                            .SectionTop.root = SM.UB(RalderixComboBox3.SelectedIndex).RootRadius
                            .SectionTop.tflange = SM.UB(RalderixComboBox3.SelectedIndex).FlangeThickness
                            .SectionTop.tweb = SM.UB(RalderixComboBox3.SelectedIndex).WebThickness

                        Else
                            .SectionTop.Advanced = SM.UC(RalderixComboBox3.SelectedIndex).AdvancedSection
                            .SectionTop.b = SM.UC(RalderixComboBox3.SelectedIndex).Width
                            .SectionTop.h = SM.UC(RalderixComboBox3.SelectedIndex).Depth
                            .SectionTop.root = SM.UC(RalderixComboBox3.SelectedIndex).RootRadius
                            .SectionTop.tflange = SM.UC(RalderixComboBox3.SelectedIndex).FlangeThickness
                            .SectionTop.tweb = SM.UC(RalderixComboBox3.SelectedIndex).WebThickness

                        End If
                        If .SectionBot.SectionType = "UB" Then
                            .SectionBot.Advanced = SM.UB(RalderixComboBox4.SelectedIndex).AdvancedSection
                            .SectionBot.b = SM.UB(RalderixComboBox4.SelectedIndex).Width
                            .SectionBot.h = SM.UB(RalderixComboBox4.SelectedIndex).Depth
                            .SectionBot.root = SM.UB(RalderixComboBox4.SelectedIndex).RootRadius
                            .SectionBot.tflange = SM.UB(RalderixComboBox4.SelectedIndex).FlangeThickness
                            .SectionBot.tweb = SM.UB(RalderixComboBox4.SelectedIndex).WebThickness

                        Else
                            .SectionBot.Advanced = SM.UC(RalderixComboBox4.SelectedIndex).AdvancedSection
                            .SectionBot.b = SM.UC(RalderixComboBox4.SelectedIndex).Width
                            .SectionBot.h = SM.UC(RalderixComboBox4.SelectedIndex).Depth
                            .SectionBot.root = SM.UC(RalderixComboBox4.SelectedIndex).RootRadius
                            .SectionBot.tflange = SM.UC(RalderixComboBox4.SelectedIndex).FlangeThickness
                            .SectionBot.tweb = SM.UC(RalderixComboBox4.SelectedIndex).WebThickness

                        End If
                        .CalculateDeflection = RalderixCheckBox2.Checked
                        ' The typed deflection is divided by 1000 before it is stored, so an entry
                        ' of 25 is kept as 0.025; ImportData applies the same scaling.
                        .Deflection = CDbl(RalderixTextbox4.Text) / 1000
                    End With
                Else
                    ' Same transfer as the row branch, applied to the column beam at mEditingBay.
                    With FVS.FVSColumn(mEditingBay)
                        'check for any changes
                        If .Span = CDbl(RalderixTextbox3.Text) AndAlso
                            .CalculateDeflection = RalderixCheckBox2.Checked AndAlso
                            .Deflection = CDbl(RalderixTextbox4.Text) / 1000 AndAlso
                            .Depth = CDbl(RalderixTextbox5.Text) AndAlso
                            .SectionBot.SectionName = RalderixComboBox4.SelectedItem AndAlso
                            .SectionTop.SectionName = RalderixComboBox3.SelectedItem AndAlso
                            .SectionBot.SectionType = BottomSelectedItem AndAlso
                            .SectionTop.SectionType = TopSelectedItem Then
                            Exit Sub
                        End If

                        .Span = CDbl(RalderixTextbox3.Text)
                        .Depth = CDbl(RalderixTextbox5.Text)
                        .SectionTop.SectionType = RalderixComboBox5.SelectedItem.ToString
                        .SectionTop.SectionName = RalderixComboBox3.SelectedItem.ToString
                        .SectionBot.SectionType = RalderixComboBox6.SelectedItem.ToString
                        .SectionBot.SectionName = RalderixComboBox4.SelectedItem.ToString

                        'transfer the details of the beam sections
                        If .SectionTop.SectionType = "UB" Then
                            .SectionTop.Advanced = SM.UB(RalderixComboBox3.SelectedIndex).AdvancedSection
                            .SectionTop.b = SM.UB(RalderixComboBox3.SelectedIndex).Width
                            .SectionTop.h = SM.UB(RalderixComboBox3.SelectedIndex).Depth
                            .SectionTop.root = SM.UB(RalderixComboBox3.SelectedIndex).RootRadius
                            .SectionTop.tflange = SM.UB(RalderixComboBox3.SelectedIndex).FlangeThickness
                            .SectionTop.tweb = SM.UB(RalderixComboBox3.SelectedIndex).WebThickness

                        Else
                            .SectionTop.Advanced = SM.UC(RalderixComboBox3.SelectedIndex).AdvancedSection
                            .SectionTop.b = SM.UC(RalderixComboBox3.SelectedIndex).Width
                            .SectionTop.h = SM.UC(RalderixComboBox3.SelectedIndex).Depth
                            .SectionTop.root = SM.UC(RalderixComboBox3.SelectedIndex).RootRadius
                            .SectionTop.tflange = SM.UC(RalderixComboBox3.SelectedIndex).FlangeThickness
                            .SectionTop.tweb = SM.UC(RalderixComboBox3.SelectedIndex).WebThickness

                        End If
                        If .SectionBot.SectionType = "UB" Then
                            .SectionBot.Advanced = SM.UB(RalderixComboBox4.SelectedIndex).AdvancedSection
                            .SectionBot.b = SM.UB(RalderixComboBox4.SelectedIndex).Width
                            .SectionBot.h = SM.UB(RalderixComboBox4.SelectedIndex).Depth
                            .SectionBot.root = SM.UB(RalderixComboBox4.SelectedIndex).RootRadius
                            .SectionBot.tflange = SM.UB(RalderixComboBox4.SelectedIndex).FlangeThickness
                            .SectionBot.tweb = SM.UB(RalderixComboBox4.SelectedIndex).WebThickness

                        Else
                            .SectionBot.Advanced = SM.UC(RalderixComboBox4.SelectedIndex).AdvancedSection
                            .SectionBot.b = SM.UC(RalderixComboBox4.SelectedIndex).Width
                            .SectionBot.h = SM.UC(RalderixComboBox4.SelectedIndex).Depth
                            .SectionBot.root = SM.UC(RalderixComboBox4.SelectedIndex).RootRadius
                            .SectionBot.tflange = SM.UC(RalderixComboBox4.SelectedIndex).FlangeThickness
                            .SectionBot.tweb = SM.UC(RalderixComboBox4.SelectedIndex).WebThickness

                        End If
                        .CalculateDeflection = RalderixCheckBox2.Checked
                        .Deflection = CDbl(RalderixTextbox4.Text) / 1000
                    End With
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Refills the top section-name list for the chosen top type and selects its first entry;
    ''' nothing happens while no type is selected. Its caller raises mBeamInterfaceSetting around
    ''' it, so the refill and reselection are not written to the model one step at a time.
    ''' </summary>
    Private Sub UpdateTopTeeList()
        If Not RalderixComboBox5.SelectedIndex < 0 Then
            FillInterface_TopSections(RalderixComboBox5.SelectedItem.ToString)
            RalderixComboBox3.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Bottom counterpart of UpdateTopTeeList: combo 6 drives it and combo 4 is refilled.
    ''' </summary>
    Private Sub UpdateBotTeeList()
        If Not RalderixComboBox6.SelectedIndex < 0 Then
            FillInterface_BotSections(RalderixComboBox6.SelectedItem.ToString)
            RalderixComboBox4.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' A new top section type first refills the name list under the guard flag, then writes the
    ''' beam once with the new type and its first section name.
    ''' </summary>
    Private Sub RalderixComboBox5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RalderixComboBox5.SelectedIndexChanged
        If Not mBeamInterfaceSetting Then
            mBeamInterfaceSetting = True
            UpdateTopTeeList()
            mBeamInterfaceSetting = False
            UpdateRowColumnProperties()
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the top-type handler, for the bottom section type.
    ''' </summary>
    Private Sub RalderixComboBox6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RalderixComboBox6.SelectedIndexChanged
        If Not mBeamInterfaceSetting Then
            mBeamInterfaceSetting = True
            UpdateBotTeeList()
            mBeamInterfaceSetting = False
            UpdateRowColumnProperties()
        End If
    End Sub

    ''' <summary>
    ''' A section name change needs no refill, so it goes straight to the model update; both name
    ''' combos share this handler.
    ''' </summary>
    Private Sub RalderixComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RalderixComboBox4.SelectedIndexChanged, RalderixComboBox3.SelectedIndexChanged
        If Not mBeamInterfaceSetting Then
            UpdateRowColumnProperties()
        End If
    End Sub

    ''' <summary>
    ''' Span, deflection and depth are stored together, so none is stored while one of them holds a
    ''' checked, invalid entry; the deflection box is open for typing only while the deflection is
    ''' not calculated.
    ''' </summary>
    Private Sub BeamDetails_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RalderixTextbox3.Validated, RalderixTextbox4.Validated, RalderixTextbox5.Validated, RalderixCheckBox2.CheckedChanged
        ' Only a box that has been validated and found invalid blocks the update; a box not yet
        ' validated does not.
        For Each box As ralderixTextbox In {RalderixTextbox3, RalderixTextbox4, RalderixTextbox5}
            If box.ControlValidated AndAlso Not box.Valid Then Exit Sub
        Next
        If Not mBeamInterfaceSetting Then RalderixTextbox4.Enabled = Not RalderixCheckBox2.Checked
        UpdateRowColumnProperties()
        ' Redrawn after the model update so the picture reflects the stored beam.
        RalderixAdvancedPictureBox1.Refresh()
    End Sub

#End Region 'Updates the interface once a property changes

    ''' <summary>
    ''' Copies an imported beam into the row or column at pos and, where imported global settings
    ''' differ from the model, may overwrite them. It returns False when loading failed, when the
    ''' imported beam type differs from the model's, when a secondary-beam arrangement arrives for a
    ''' Y-direction beam, or when the user cancels; otherwise it returns True.
    ''' </summary>
    Public Function ImportData(ByRef di As DataImport, ByVal pos As BeamPositionInfo) As Boolean
        Dim returnValue As Boolean = False
        ' Exit Function here leaves the function's own return value unset, so the result is False.
        If Not di.LoadedSuccesfully Then
            Message("File import not finished properlly. Application cannot handle loaded data.")
            Exit Function
        End If

        ' Local, so the overwrite question is asked at most once per call, at the first differing
        ' value. That answer, kept in mFirstDataImport, governs every later difference in the same
        ' call.
        Dim Asked As Boolean = False

    'Details we need to check 
        'Beam Type (Composite / Non Composite)
        If di.BeamType = FVS.FVSBeamArrangements.BeamType Then
        'Secondary Beam Type (counts / Doesn't Count)
            If di.SecondaryBeamsArrangemet <> FVSMain.SecondaryBeamArrangements.No_secondary_beams Then
                ' Reached only when the beam types match; a different beam type skips everything
                ' and returns False with no message. Any secondary-beam arrangement is refused for
                ' a Y-direction position.
                If pos.BeamDirection = BeamDirection.Y Then
                    Message("Secondary beams are not allowed in the Y-Direction. Import terminated")
                    Exit Function
                End If
            End If


        'Composite Type
            If di.CompositeDesign <> FVS.FVSBeamArrangements.Composite Then
                ' Cancel ends the import before anything is written, because the question is
                ' raised at the first difference found. Yes or No lets the import go on, and only
                ' Yes lets the next line overwrite the model's value.
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function
                End If
                If mFirstDataImport Then FVS.FVSBeamArrangements.Composite = di.CompositeDesign
            End If
        'Secondary Beam Type & Arrangements
            If di.SecondaryBeamsArrangemet <> FVS.FVSBeamArrangements.SecondaryBeamArrangement Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function
                End If
                If mFirstDataImport Then FVS.FVSBeamArrangements.SecondaryBeamArrangement = di.SecondaryBeamsArrangemet
            End If

        'Now Check Live Loading
            'Ceiling Services Finnishes
            If di.Loading.CeilingServicesFinishes <> FVS.FVSLoadings.CeilingServicesFinishes Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function
                End If
                If mFirstDataImport Then FVS.FVSLoadings.CeilingServicesFinishes = di.Loading.CeilingServicesFinishes
            End If
            'LiveLoad
            If di.Loading.ImposedLoadOccupation <> FVS.FVSLoadings.ImposedLoadOccupation Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function
                End If

                If mFirstDataImport Then FVS.FVSLoadings.ImposedLoadOccupation = di.Loading.ImposedLoadOccupation
            End If
            'partitions
            If di.Loading.ImposedLoadsPartitions <> FVS.FVSLoadings.ImposedLoadsPartitions Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function
                End If
                If mFirstDataImport Then FVS.FVSLoadings.ImposedLoadsPartitions = di.Loading.ImposedLoadsPartitions
            End If
        'Concrete Type
            If di.SlabDetail.ConcreteType <> FVS.FVSSlabDetails.ConcreteType Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function
                End If
                If mFirstDataImport Then FVS.FVSSlabDetails.ConcreteType = di.SlabDetail.ConcreteType
            End If
        'Construction Type
            If di.SlabDetail.ConstructionType <> FVS.FVSSlabDetails.ConstructionType Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function

                End If
                If mFirstDataImport Then FVS.FVSSlabDetails.ConstructionType = di.SlabDetail.ConstructionType
            End If
        'Deck Profile
            If di.SlabDetail.DeckProfile.Name <> FVS.FVSSlabDetails.DeckProfile.Name Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function

                End If
                If mFirstDataImport Then
                    ' Deck profiles are compared by Name only; when they differ and overwriting is
                    ' allowed, each listed property is copied so the model's profile takes on the
                    ' imported values.
                    With FVS.FVSSlabDetails.DeckProfile
                        .Name = di.SlabDetail.DeckProfile.Name
                        .ap = di.SlabDetail.DeckProfile.ap
                        .hp = di.SlabDetail.DeckProfile.hp
                        .Ixp = di.SlabDetail.DeckProfile.Ixp
                        .st = di.SlabDetail.DeckProfile.st
                        .tn = di.SlabDetail.DeckProfile.tn
                        .VoidArea = di.SlabDetail.DeckProfile.VoidArea
                        .wcr = di.SlabDetail.DeckProfile.wcr
                        .wt = di.SlabDetail.DeckProfile.wt
                        .wtr = di.SlabDetail.DeckProfile.wtr
                        .yp = di.SlabDetail.DeckProfile.yp
                    End With
                End If
            End If
        'Concrete Depth
            If di.SlabDetail.SlabDepth <> FVS.FVSSlabDetails.SlabDepth Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function

                End If
                If mFirstDataImport Then FVS.FVSSlabDetails.SlabDepth = di.SlabDetail.SlabDepth
            End If
        'Slab Type
            If di.SlabDetail.SlabType <> FVS.FVSSlabDetails.SlabType Then
                If Not ContinueImportDueToGlobalData(Asked) Then
                    Exit Function

                End If
                If mFirstDataImport Then FVS.FVSSlabDetails.SlabType = di.SlabDetail.SlabType
            End If

        ' The direction picks both collection and index: X writes FVS.FVSColumn at the position's
        ' X, and Y writes FVS.FVSRow at its Y, matching how mEditingX selects them for editing.
        Select Case pos.BeamDirection
            Case BeamDirection.X

                With FVS.FVSColumn(pos.BeamPosition.X)
                    .CalculateDeflection = di.Beam.CalculateDeflection
                    ' Same /1000 scaling as the text box entry, so an imported 25 is stored as
                    ' 0.025.
                    .Deflection = di.Beam.Deflection / 1000
                    .Depth = di.Beam.Depth
                    .SectionBot.Advanced = di.Beam.SectionBot.Advanced

                    .SectionBot.b = di.Beam.SectionBot.b
                    .SectionBot.h = di.Beam.SectionBot.h
                    .SectionBot.root = di.Beam.SectionBot.root
                    .SectionBot.SectionName = di.Beam.SectionBot.SectionName
                    ' Any section type other than SectionTypes.UB is stored as "UC", which
                    ' UpdateRowColumnProperties reads from the UC table.
                    .SectionBot.SectionType = IIf(di.Beam.SectionBot.SectionType = SectionTypes.UB, "UB", "UC")
                    .SectionBot.tflange = di.Beam.SectionBot.tflange
                    .SectionBot.tweb = di.Beam.SectionBot.tweb

                    .SectionTop.Advanced = di.Beam.SectionTop.Advanced
                    .SectionTop.b = di.Beam.SectionTop.b
                    .SectionTop.h = di.Beam.SectionTop.h
                    .SectionTop.root = di.Beam.SectionTop.root
                    .SectionTop.SectionName = di.Beam.SectionTop.SectionName
                    .SectionTop.SectionType = IIf(di.Beam.SectionTop.SectionType = SectionTypes.UB, "UB", "UC")
                    .SectionTop.tflange = di.Beam.SectionTop.tflange
                    .SectionTop.tweb = di.Beam.SectionTop.tweb
                    .Span = di.Beam.Span
                End With

            Case BeamDirection.Y
                With FVS.FVSRow(pos.BeamPosition.Y)
                    .CalculateDeflection = di.Beam.CalculateDeflection
                    .Deflection = di.Beam.Deflection / 1000
                    .Depth = di.Beam.Depth
                    .SectionBot.Advanced = di.Beam.SectionBot.Advanced

                    .SectionBot.b = di.Beam.SectionBot.b
                    .SectionBot.h = di.Beam.SectionBot.h
                    .SectionBot.root = di.Beam.SectionBot.root
                    .SectionBot.SectionName = di.Beam.SectionBot.SectionName
                    .SectionBot.SectionType = IIf(di.Beam.SectionBot.SectionType = SectionTypes.UB, "UB", "UC")
                    .SectionBot.tflange = di.Beam.SectionBot.tflange
                    .SectionBot.tweb = di.Beam.SectionBot.tweb

                    .SectionTop.Advanced = di.Beam.SectionTop.Advanced
                    .SectionTop.b = di.Beam.SectionTop.b
                    .SectionTop.h = di.Beam.SectionTop.h
                    .SectionTop.root = di.Beam.SectionTop.root
                    .SectionTop.SectionName = di.Beam.SectionTop.SectionName
                    .SectionTop.SectionType = IIf(di.Beam.SectionTop.SectionType = SectionTypes.UB, "UB", "UC")
                    .SectionTop.tflange = di.Beam.SectionTop.tflange
                    .SectionTop.tweb = di.Beam.SectionTop.tweb
                    .Span = di.Beam.Span
                End With

            ' The message is logged only when ReportEvents is set; the call then returns True as
            ' in the other cases.
            Case Else
                Message("Critical Error. Terminating as the beam direction was not set correctly,")

        End Select

        returnValue = True

    End If

        Return returnValue
    End Function

    ''' <summary>
    ''' Logs input-data messages through LORVARA.eh with an "Input Data: " prefix when ReportEvents
    ''' is set; otherwise the text is dropped, so a refused import can pass without any notice to
    ''' the user.
    ''' </summary>
    Private Sub Message(ByVal text As String)
        If ReportEvents Then
            LORVARA.eh.AddNewEvent(("Input Data: " + text))
        End If
    End Sub

    ''' <summary>
    ''' Asks the overwrite question once, records the answer in mFirstDataImport and sets Asked. Yes
    ''' means overwrite and No means keep the current values, and both return True. Cancel returns
    ''' False so ImportData stops. Once Asked is set, the method returns True without asking again.
    ''' </summary>
    Private Function ContinueImportDueToGlobalData(ByRef Asked As Boolean) As Boolean
        If Not Asked Then
            ' DialogResult and MsgBoxResult share the Yes, No and Cancel values, so the Select
            ' cases match the MessageBox.Show result; closing a YesNoCancel box with the window
            ' button yields Cancel.
            Select Case MessageBox.Show("This is your first import within this session and the global data differs from data loaded within the datafile. Do you want to adjust the data to fit to imported data?" + ControlChars.Cr + ControlChars.Cr + "Click No if you want to keep original global data, Yes if you want do overwrite original data with imported data.", My.Application.Info.Title + " ver " + My.Application.Info.Version.ToString, MessageBoxButtons.YesNoCancel)
                Case MsgBoxResult.No : mFirstDataImport = False
                Case MsgBoxResult.Yes : mFirstDataImport = True
                Case MsgBoxResult.Cancel : mFirstDataImport = True : Return False
            End Select
            Asked = True
            Return True
        Else
            Return True
        End If
    End Function


End Class
