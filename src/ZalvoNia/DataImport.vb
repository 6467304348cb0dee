''' <summary>
''' Reads a beam design from a text datafile the user picks and exposes the result through read-only
''' properties. The constructor sets defaults and at once calls LoadData, which shows an open-file
''' dialog and, for the Cellbeam60 source, passes the path to ImportCellbeam60. That method reads
''' the file line by line at fixed offsets and checks each field against what the program supports.
''' It fills slab, loading and secondary-beam data, then builds a Row whose top and bottom sections
''' come from the SectionManager. A rejected check logs through Message and returns early, so
''' LoadedSuccesfully stays False.
''' </summary>
Public Class DataImport
    ''' <summary>
    ''' Selects both the dialog filter and the import routine in LoadData.
    ''' </summary>
    Private mSourceVersion As ImportFrom
    ''' <summary>
    ''' Set True only as the last step of ImportCellbeam60, so it stays False after a cancelled
    ''' dialog or any early return.
    ''' </summary>
    Private mLoadsuccesfull As Boolean
    ''' <summary>
    ''' Stays Nothing until every file check before the section lookups has passed.
    ''' </summary>
    Private mBeam As Row
    Private mBeamType As FVSMain.BeamTypes
    Private mCompositeSection As Boolean

    Private mSlabDetail As SlabDetails
    Private mLoading As Loadings
    Private mBS1 As Double
    Private mBS2 As Double
    Private mS1Perpendicular As Boolean
    Private mS2Perpendicular As Boolean
    Private mSecBeamArrangement As FVSMain.SecondaryBeamArrangements
    ''' <summary>
    ''' Deck profile table, looked up by profile name to fill the slab's decking properties.
    ''' </summary>
    Private PD As ProfilesData
    ''' <summary>
    ''' Section table that turns the top and bottom section names into dimensions.
    ''' </summary>
    Private SM As SectionManager


    ''' <summary>
    ''' Private, so an importer cannot exist without a source, a profile table and a section table.
    ''' </summary>
    Private Sub New()

    End Sub

    ''' <summary>
    ''' Defaults are set before LoadData runs, so every property has a value even when the user
    ''' cancels or the file is rejected part-way. Construction blocks: it opens the dialog and reads
    ''' the whole file before returning.
    ''' </summary>
    Public Sub New(ByVal sourceVersion As ImportFrom, ByRef ProfilesData As ProfilesData, ByRef SMN As SectionManager)
        mSourceVersion = sourceVersion
        mLoadsuccesfull = False
        mBeamType = FVSMain.BeamTypes.CellBeam
        mCompositeSection = False
        mSlabDetail = New SlabDetails
        mLoading = New Loadings
        mSecBeamArrangement = FVSMain.SecondaryBeamArrangements.No_secondary_beams
        PD = ProfilesData
        SM = SMN
        Me.LoadData()
    End Sub

    Public ReadOnly Property DataSource() As ImportFrom
        Get
            Return mSourceVersion
        End Get
    End Property

    Public ReadOnly Property LoadedSuccesfully() As Boolean
        Get
            Return mLoadsuccesfull
        End Get
    End Property

    Public ReadOnly Property Beam() As Row
        Get
            Return mBeam
        End Get
    End Property
    Public ReadOnly Property BeamType() As FVSMain.BeamTypes
        Get
            Return mBeamType
        End Get
    End Property
    Public ReadOnly Property CompositeDesign As Boolean
        Get
            Return mCompositeSection
        End Get
    End Property


    Public ReadOnly Property SlabDetail() As SlabDetails
        Get
            Return mSlabDetail
        End Get
    End Property
    Public ReadOnly Property Loading() As Loadings
        Get
            Return mLoading
        End Get
    End Property

    Public ReadOnly Property BS1 As Double
        Get
            Return mBS1
        End Get
    End Property
    Public ReadOnly Property BS2 As Double
        Get
            Return mBS2
        End Get
    End Property

    ''' <summary>
    ''' CInt turns True into -1 and False into 0, so callers get -1 or 0 here rather than 1 or 0.
    ''' </summary>
    Public ReadOnly Property S1IsPerpendicular As Double
        Get
            Return CInt(mS1Perpendicular)
        End Get
    End Property
    Public ReadOnly Property S2IsPerpendicular As Double
        Get
            Return CInt(mS2Perpendicular)
        End Get
    End Property
    Public ReadOnly Property SecondaryBeamsArrangemet As FVSMain.SecondaryBeamArrangements
        Get
            Return mSecBeamArrangement
        End Get
    End Property

    Private Sub LoadData()
        ' CheckFileExists and CheckPathExists make the dialog refuse paths that do not exist, so
        ' the reader later opens an existing file.
        Dim ofd As New System.Windows.Forms.OpenFileDialog
        ofd.CheckFileExists = True
        ofd.CheckPathExists = True
        ' Only the Cellbeam60 source sets a filter and title. Any other value shows an unfiltered
        ' dialog and, after OK, imports nothing.
        Select Case mSourceVersion
            Case ImportFrom.Cellbeam60
                ofd.Filter = "Cellbeam 6.0 datafiles|*.cbx"
                ofd.Title = "Select Cellbeam 6.0 datafile to import from..."
        End Select

        ' Cancel keeps all constructor defaults, and LoadedSuccesfully stays False.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Select Case mSourceVersion
                Case ImportFrom.Cellbeam60
                    Me.ImportCellbeam60(ofd.FileName)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each sr.ReadLine moves one line through the file, so the counts in the skip loops are what
    ''' line up each parse with its record. Adding or removing a read shifts every later field. A
    ''' non-numeric field makes CDbl or CInt throw, and nothing in this method catches it, so the
    ''' exception leaves the constructor.
    ''' </summary>
    Private Sub ImportCellbeam60(ByVal fileName As String)
        Dim topsecType As SectionTypes
        Dim bottomSecType As SectionTypes

        Me.mBeamType = FVSMain.BeamTypes.CellBeam
        Using sr As New System.IO.StreamReader(fileName)
            Dim cnt As Integer
            Dim tempLine As String = ""
            tempLine = sr.ReadLine
            ' The first line must match the quoted version marker exactly, quote characters
            ' included.
            If tempLine <> Chr(34) & "!$6.0!$" & Chr(34) Then
                Me.Message("Not supported file version of Cellbeam 6.0 cbx datafile. Import terminated.")
                Exit Sub
            End If
            ' Two reads leave tempLine on the third line, the creator name. A mismatch only logs a
            ' warning, and the import carries on.
            For cnt = 0 To 1
                tempLine = sr.ReadLine
            Next
            If tempLine.ToUpper <> Chr(34) & "CELLBEAM" & Chr(34) Then
                Me.Message("This datafile was not created by Cellbeam software. It was created by " & tempLine _
                           & "Import function will try to import this data file anyway.")
            End If


            ' Five more reads reach the eighth line, whose first three comma fields must each be
            ' "0".
            For cnt = 0 To 4
                tempLine = sr.ReadLine
            Next
            ' temp is reused for every split line below, and Split keeps any quote characters
            ' inside the fields.
            Dim temp() As String = tempLine.Split(","c)
            'CB Type
            If temp(0) <> "0" Then
                Me.Message("Wrong construction type!")
                Exit Sub
            End If
            'CB Class
            If temp(1) <> "0" Then
                Me.Message("Not internal beam!")
                Exit Sub
            End If
            'CB_Prismatic
            If temp(2) <> "0" Then
                Me.Message("Not prismatic beam!")
                Exit Sub
            End If

            ' The ninth line holds the span length, then BS1 and BS2. sLeng also fixes the
            ' expected secondary beam positions further down.
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            Dim sLeng As Double = CDbl(temp(0))
            Me.mBS1 = CDbl(temp(1))
            Me.mBS2 = CDbl(temp(2))

            ' Two reads reach the eleventh line of the file, which holds the decking name.
            For cnt = 0 To 1
                tempLine = sr.ReadLine
            Next
            'Decking type
            Dim index As Long = Me.PD.IndexByName(tempLine)
            ' An unknown name falls back to a fixed profile name, and if that is also absent, to
            ' index 0. This keeps index from being negative when the With block reads PD.
            If index < 0 Then
                Me.Message("Unsupported decking. The decking will be set as R51/0.9")
                index = Me.PD.IndexByName("R51/0.9")
                If index < 0 Then index = 0
            End If
            ' Every deck property is copied from the same PD index, so the profile's values all
            ' come from one table entry.
            With Me.mSlabDetail.DeckProfile
                .ap = Me.PD.ap(index)
                .hp = Me.PD.hp(index)
                .Ixp = Me.PD.Ixp(index)
                .Name = Me.PD.ProfileName(index)
                .st = Me.PD.st(index)
                .tn = Me.PD.tn(index)
                .VoidArea = Me.PD.VoidArea(index)
                .wcr = Me.PD.wcr(index)
                .wt = Me.PD.wt(index)
                .wtr = Me.PD.wtr(index)
                .yp = Me.PD.yp(index)
            End With

            ' Six reads reach the slab type line: "0" means composite metal deck, "1" keeps the
            ' Concrete default, and anything else aborts.
            For cnt = 0 To 5
                tempLine = sr.ReadLine
            Next
            Dim tempSlabType As FVSMain.SlabTypes = FVSMain.SlabTypes.Concrete
            Select Case tempLine
                Case "0"
                    tempSlabType = FVSMain.SlabTypes.Composite_Metal
                Case "1"
                Case Else
                    Me.Message("Slab type stored in datafile is " & Chr(34) & "NoSlab" & Chr(34) & _
                               ".This is not allowed in Dalrezo Cell-Vibes. Import termianted.")
                    Exit Sub
            End Select
            Me.mSlabDetail.SlabType = tempSlabType


            ' On the next line, field 0 is the concrete type ("0" normal, "1" lightweight) and
            ' field 3 is the slab depth. Fields 1 and 2 are not used.
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            Dim tempConcreteType As FVSMain.ConcreteTypes = FVSMain.ConcreteTypes.Normal
            Select Case temp(0)
                Case "0"
                Case "1"
                    tempConcreteType = FVSMain.ConcreteTypes.Lightweight
                Case Else
                    Me.Message("Not correct data saved on position of concrete type. Import termianted.")
                    Exit Sub
            End Select
            Me.mSlabDetail.ConcreteType = tempConcreteType
            Dim sd As Double = CDbl(temp(3))
            Me.mSlabDetail.SlabDepth = sd


            ' Three reads land on a count, and that many following lines are skipped unread. A
            ' count of 0 skips none.
            For cnt = 0 To 2
                tempLine = sr.ReadLine
            Next
            Dim nbop As Integer = CInt(tempLine)
            For cnt = 1 To nbop
                tempLine = sr.ReadLine
            Next

            ' Both decking-span flags must be #TRUE# or #FALSE#, compared in upper case, so #true#
            ' is accepted as well.
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            Select Case temp(0).ToUpper
                Case "#TRUE#"
                    Me.mS1Perpendicular = True
                Case "#FALSE#"
                    Me.mS1Perpendicular = False
                Case Else
                    Me.Message("Not correct data saved on position of Decking spaning on beam side 1. Import termianted.")
                    Exit Sub
            End Select

            Select Case temp(1).ToUpper
                Case "#TRUE#"
                    Me.mS2Perpendicular = True
                Case "#FALSE#"
                    Me.mS2Perpendicular = False
                Case Else
                    Me.Message("Not correct data saved on position of Decking spaning on beam side 2. Import termianted.")
                    Exit Sub
            End Select

            ' The number of transverse beams picks the arrangement. A value of 0 keeps
            ' No_secondary_beams from the constructor, and more than 2 aborts.
            tempLine = sr.ReadLine
            Dim nsb As Integer = CInt(tempLine)
            Select Case nsb
                Case 0

                Case 1
                    tempLine = sr.ReadLine
                    temp = tempLine.Split(","c)
                    Dim tpos As Double = CDbl(temp(1))
                    ' The position must lie within about 1% of mid-span. For sLeng = 9, mid-span
                    ' is 4.5, so tpos must be above 4.5 / 1.01 ≈ 4.455 and below 4.5 / 0.99 ≈
                    ' 4.545. Field 2 must then be exactly "1&2".
                    If tpos * 0.99 < sLeng / 2 AndAlso tpos * 1.01 > sLeng / 2 Then
                        If temp(2) = "1&2" Then
                            Me.mSecBeamArrangement = FVSMain.SecondaryBeamArrangements.One_secondary_beam
                        Else
                            Me.Message("One transverse beam inputet in position in the middle of span, which is correct," + _
                                       " but the sec. beam in not on both sides. Import terminated.")
                            Exit Sub
                        End If
                    Else
                        Me.Message("One transverse beam inputet but the position is not in middle of primary beam span. Import terminated.")
                        Exit Sub
                    End If
                Case 2
                    ' The beams are checked in file order against the third-points with the same
                    ' 1% tolerance. For sLeng = 9, the first must be near 3 and the second near 6.
                    For cnt = 1 To 2
                        tempLine = sr.ReadLine
                        temp = tempLine.Split(","c)
                        Dim tpos As Double = CDbl(temp(1))
                        If tpos * 0.99 < sLeng / 3 * cnt AndAlso tpos * 1.01 > sLeng / 3 * cnt Then
                            If temp(2) = "1&2" Then
                                Me.mSecBeamArrangement = FVSMain.SecondaryBeamArrangements.Two_secondary_beams
                            Else
                                Me.Message("Two transverse beama inputet in right positions but the sec. beams are not on both sides. Import terminated.")
                                Exit Sub
                            End If
                        Else
                            Me.Message("Two transverse beams inputet but the positions are not acceptable for FV. Import terminated.")
                            Exit Sub
                        End If
                    Next
                Case Else
                    Me.Message("More that 2 transverse beams loaded from datafile. This is not allowed in this software. Data not consistent.")
                    Exit Sub
            End Select

            ' Imposed occupation and partition loads come from fields 0 and 1. Two reads later,
            ' field 1 gives the ceiling, services and finishes load.
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            Dim ilo As Double = CDbl(temp(0))
            Dim ipl As Double = CDbl(temp(1))
            Me.mLoading.ImposedLoadOccupation = ilo
            Me.mLoading.ImposedLoadsPartitions = ipl
            For cnt = 0 To 1
                tempLine = sr.ReadLine
            Next
            temp = tempLine.Split(","c)
            Dim csf As Double = CDbl(temp(1))
            Me.mLoading.CeilingServicesFinishes = csf
            ' Ten reads reach a line whose first two fields must both be zero; a nonzero value in
            ' either aborts.
            For cnt = 0 To 9
                tempLine = sr.ReadLine
            Next
            temp = tempLine.Split(","c)
            If CDbl(temp(0)) <> 0 Then
                Me.Message("APL defined. Import terminated")
                Exit Sub
            End If
            If CDbl(temp(1)) <> 0 Then
                Me.Message("ADL defined. Import terminated")
                Exit Sub
            End If

            ' Each of the next three lines must hold only zeros in every comma field, however many
            ' fields it has.
            For cnt = 0 To 2
                tempLine = sr.ReadLine
                temp = tempLine.Split(","c)
                Dim i As Integer
                For i = 0 To temp.GetUpperBound(0)
                    If CDbl(temp(i)) <> 0 Then
                        Me.Message("End force defined. Import terminated")
                        Exit Sub
                    End If
                Next
            Next

            ' noc counts load cases. After four skipped lines, each case takes five lines, and all
            ' of them are skipped.
            tempLine = sr.ReadLine
            Dim noc As Double = CDbl(tempLine) 'Nubber Of Cases with DL
            For cnt = 0 To 3
                tempLine = sr.ReadLine
            Next

            For cnt = 1 To CInt(noc)
                tempLine = sr.ReadLine
                tempLine = sr.ReadLine
                tempLine = sr.ReadLine
                tempLine = sr.ReadLine
                tempLine = sr.ReadLine
            Next

            ' Field 5 of this line is read as a Double and rounded by CInt, and gives the number
            ' of further lines to skip.
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            Dim nscl As Integer = CInt(CDbl(temp(5)))
            For cnt = 1 To nscl
                tempLine = sr.ReadLine
            Next

            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)

            If CDbl(temp(0)) <> 0 Then
                Me.Message("Not prismatic beam!")
                Exit Sub
            End If
            Dim nsp As Integer = CInt(CDbl(temp(1)))
            If nsp <> 0 And nsp <> 1 Then
                Me.Message("Non-standard or tapered beam are not supported in this software.")
                Exit Sub
            End If

            ' One line is skipped, then the next two lines give the top and bottom sections as a
            ' type and a designation. Quotes are trimmed first, then spaces, so the fields "UB"
            ' and "X" become "UB X", the form passed to SM.IndexByName. A type other than UC or UB
            ' leaves the name empty.
            tempLine = sr.ReadLine
            Dim topSecAllName As String = ""
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            temp(0) = temp(0).Trim(Chr(34))
            temp(0) = temp(0).Trim
            temp(1) = temp(1).Trim(Chr(34))
            temp(1) = temp(1).Trim
            Select Case temp(0)
                Case "UC"
                    topsecType = SectionTypes.UC
                    topSecAllName = "UC " & temp(1)
                Case "UB"
                    topsecType = SectionTypes.UB
                    topSecAllName = "UB " & temp(1)
            End Select

            Dim BottomSecAllName As String = ""
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            temp(0) = temp(0).Trim(Chr(34))
            temp(0) = temp(0).Trim
            temp(1) = temp(1).Trim(Chr(34))
            temp(1) = temp(1).Trim
            Select Case temp(0)
                Case "UC"
                    bottomSecType = SectionTypes.UC
                    BottomSecAllName = "UC " & temp(1)
                Case "UB"
                    bottomSecType = SectionTypes.UB
                    BottomSecAllName = "UB " & temp(1)
            End Select

            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            ' Both depth fields must be equal; otherwise the data is reported as outside limits.
            Dim ht As Double = CDbl(temp(0))
            Dim hi As Double = CDbl(temp(1))
            If ht <> hi Then
                Me.DataNotConsistent()
                Exit Sub
            End If
            ' After four reads, the line holds three counts, and that many lines are skipped for
            ' each count in turn.
            For cnt = 0 To 1
                tempLine = sr.ReadLine
            Next
            tempLine = sr.ReadLine
            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            Dim wzp As Integer = CInt(CDbl(temp(0)))
            Dim wps As Integer = CInt(CDbl(temp(1)))
            Dim wpi As Integer = CInt(CDbl(temp(2)))
            For cnt = 1 To wzp
                tempLine = sr.ReadLine
            Next
            For cnt = 1 To wps
                tempLine = sr.ReadLine
            Next
            For cnt = 1 To wpi
                tempLine = sr.ReadLine
            Next

            tempLine = sr.ReadLine
            temp = tempLine.Split(","c)
            ' The = here is a comparison, so composite design is True exactly when field 0 is 0.
            mCompositeSection = CInt(temp(0)) = 0

            ' Logged before the section lookups, so this message can appear even when a section
            ' name is rejected afterwards and the import ends unsuccessful.
            Me.Message("File readed succesfully.")

            sr.Close()
            ' The Row takes the span and the depth whose two fields were checked equal above.
            mBeam = New Row
            mBeam.Span = sLeng
            mBeam.Depth = ht
            mBeam.CalculateDeflection = True
            mBeam.Deflection = 0
            Dim SecIndex As Long

            ' The parsed type decides whether SecIndex reads SM.UB or SM.UC, and that section's
            ' dimensions go into SectionTop. The bottom section follows the same pattern.
            SecIndex = SM.IndexByName(topSecAllName)
            If SecIndex < 0 Then
                Me.Message("Wrong top section")
                Exit Sub
            End If
            If topsecType = SectionTypes.UB Then
                With mBeam.SectionTop
                    .Advanced = SM.UB(CInt(SecIndex)).AdvancedSection
                    .b = SM.UB(CInt(SecIndex)).Width
                    .h = SM.UB(CInt(SecIndex)).Depth
                    .root = SM.UB(CInt(SecIndex)).RootRadius
                    .tflange = SM.UB(CInt(SecIndex)).FlangeThickness
                    .tweb = SM.UB(CInt(SecIndex)).WebThickness
                End With
            Else
                With mBeam.SectionTop
                    .Advanced = SM.UC(CInt(SecIndex)).AdvancedSection
                    .b = SM.UC(CInt(SecIndex)).Width
                    .h = SM.UC(CInt(SecIndex)).Depth
                    .root = SM.UC(CInt(SecIndex)).RootRadius
                    .tflange = SM.UC(CInt(SecIndex)).FlangeThickness
                    .tweb = SM.UC(CInt(SecIndex)).WebThickness
                End With
            End If

            SecIndex = SM.IndexByName(BottomSecAllName)
            If SecIndex < 0 Then
                Me.Message("Wrong Bot section")
                Exit Sub
            End If
            If bottomSecType = SectionTypes.UB Then
                With mBeam.SectionBot
                    .Advanced = SM.UB(CInt(SecIndex)).AdvancedSection
                    .b = SM.UB(CInt(SecIndex)).Width
                    .h = SM.UB(CInt(SecIndex)).Depth
                    .root = SM.UB(CInt(SecIndex)).RootRadius
                    .tflange = SM.UB(CInt(SecIndex)).FlangeThickness
                    .tweb = SM.UB(CInt(SecIndex)).WebThickness
                End With
            Else
                With mBeam.SectionBot
                    .Advanced = SM.UC(CInt(SecIndex)).AdvancedSection
                    .b = SM.UC(CInt(SecIndex)).Width
                    .h = SM.UC(CInt(SecIndex)).Depth
                    .root = SM.UC(CInt(SecIndex)).RootRadius
                    .tflange = SM.UC(CInt(SecIndex)).FlangeThickness
                    .tweb = SM.UC(CInt(SecIndex)).WebThickness
                End With
            End If
            ' Types and names are set only after both lookups have succeeded.
            mBeam.SectionTop.SectionType = topsecType
            mBeam.SectionBot.SectionType = bottomSecType
            mBeam.SectionTop.SectionName = topSecAllName
            mBeam.SectionBot.SectionName = BottomSecAllName
        End Using
        ' Reached only when no check returned early. This is the one place where the flag becomes
        ' True.
        Me.mLoadsuccesfull = True
    End Sub

    ''' <summary>
    ''' Messages are dropped unless FloorVibrationInterface.ReportEvents is set. When it is set,
    ''' LORVARA's viewer must already have been given through SetEH, otherwise eh is Nothing and the
    ''' call throws.
    ''' </summary>
    Private Sub Message(ByVal text As String)
        If FloorVibrationInterface.ReportEvents Then
            LORVARA.eh.AddNewEvent("File import: " & text)
        End If
    End Sub

    ''' <summary>
    ''' Used for values that parse correctly but break a required relation, such as unequal depths.
    ''' </summary>
    Private Sub DataNotConsistent()
        Me.Message("Data loaded from file falls outside FV theoretical limits. Import terminating.")
    End Sub

End Class
