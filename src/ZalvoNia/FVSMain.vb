''' <summary>
''' Class starting Main vibration calculations
''' </summary>
Public Class FVSMain
    ''' <summary>
    ''' Cleared by every input change, by ResetBays and by the constructor, and set only as the last
    ''' step of a completed Analyse. Each result getter checks it and reruns Analyse when it is
    ''' False, so results are computed lazily and recomputed after any input change.
    ''' </summary>
    Private AnalyseDoneFlag As Boolean

    ''' <summary>
    ''' Bay counts along x (columns) and y (rows). The setters reject values below 1 and the
    ''' constructor starts them at 4 and 1. They size lColumns, lRows and lBays and bound every loop
    ''' in Analyse.
    ''' </summary>
    Private lNumberOfBaysX As Long

    Private lNumberOfBaysY As Long

    Private minNumberOfBaysX As Long

    Private maxNumberOfBaysX As Long

    Private minNumberOfBaysY As Long

    Private maxNumberOfBaysY As Long

    ''' <summary>
    ''' Per-row and per-column input objects indexed from 0. Each array is dimensioned to the bay
    ''' count, which in VB gives one slot more than the count. Only indices 0 to count-1 are read by
    ''' the indexers, by Analyse and by Finalize.
    ''' </summary>
    Private lRows() As Row

    Private lColumns() As Column

    ''' <summary>
    ''' Holds the index most recently fetched through FVSColumn, and lastrowindex does the same for
    ''' FVSRow. The forwarding handlers put this index into the reported property name, because each
    ''' handler receives only the property name and the two values.
    ''' </summary>
    Private lastcolumnindex As Long

    Private lastrowindex As Long

    ''' <summary>
    ''' Flat bay grid whose used slots 0 to nX*nY-1 are addressed through OneInd as IndexY*nX +
    ''' IndexX. Analyse writes widths, inertias, masses, deflections, frequencies and response
    ''' values into each Bay, and FVSBay hands these objects out directly.
    ''' </summary>
    Private lBays() As Bay

    Private lFVSCriticalBayMIndexY As Long

    Private lFVSCriticalBayIndexX As Long

    Private lFVSCriticalBayIndexY As Long

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses at the end of the class forward their
    ''' InputPropertyValueChanged events through InputValueChanged, which marks the analysis out of
    ''' date. The four input groups are created once in the constructor and exposed through
    ''' read-only properties.
    ''' </summary>
    Private WithEvents lBeamsArrangement As BeamsArrangements

    Private WithEvents lDesignCriteria As DesignCriteria

    Private WithEvents lLoadings As Loadings

    Private WithEvents lSlabDetails As SlabDetails

    ''' <summary>
    ''' Results of the critical bay, copied from lBays at the end of Analyse once the bay with the
    ''' largest response factor is known. The public getters return these fields after making sure
    ''' Analyse has run.
    ''' </summary>
    Private lFVSCriticalFundamentalFrequency As Double

    Private lFVSCriticalModalMass As Double

    Private lFVSResponseAccelaration As Double

    Private lFVSResponseFactor As Double

    Private lFVSWeightingRatio As Double

    ''' <summary>
    ''' DesignCode selects the steel modulus E in Analyse (205e9 for BS, 210e9 for EC) and the
    ''' concrete density (2350 or 2450 for normal concrete, 1800 or 1950 for lightweight).
    ''' </summary>
    Public Enum DesignCodes
        BS = 0
        EC = 1
    End Enum

    Private m_DesignCode As DesignCodes

    Public Enum SlabTypes
        Composite_Metal = 0
        Concrete = 1
    End Enum

    Public Enum ConcreteTypes
        Normal = 0
        Lightweight = 1
    End Enum

    Public Enum ConstructionTypes
        Solid = 0
        PrecastComposite = 1
    End Enum

    Public Enum SectionTypes
        UB = 0
        UC = 1
    End Enum

    ''' <summary>
    ''' The numeric value equals the count of secondary beams per bay. Analyse adds 1 to it to split
    ''' each column span into equal strips, then subtracts 1 again and uses it as a count in the
    ''' beam mass and primary deflection formulas.
    ''' </summary>
    Public Enum SecondaryBeamArrangements
        No_secondary_beams = 0
        One_secondary_beam = 1
        Two_secondary_beams = 2
    End Enum

    Public Enum DampingRatioDescriptions
        Bare_floors_or_low_level_furnish = 0
        Fully_fitted_out_floors_normal_Use = 1
        Partitions_interupt_mode_of_vibration = 2
    End Enum

    Enum FrequencyWeightingFactors
        Critical_areas = 0
        General_areas = 1
        Circulation_spaces_and_workshops = 2
    End Enum

    ''' <summary>
    ''' Position of a bay in the grid, chosen by BayType from the bay counts and the indices. It
    ''' decides which neighbours exist, how many adjacent rows (NAdjacentBays) a bay has, and which
    ''' neighbour areas enter the beam mass sharing.
    ''' </summary>
    Enum BayTypes
        OnlyOne = 0
        OneRowLeft = 1
        OneRowInternal = 2
        OneRowRight = 3
        OneColumnLower = 4
        OneColumnInternal = 5
        OneColumnUpper = 6
        LowerLeft = 7
        LowerInternal = 8
        LowerRight = 9
        UpperLeft = 10
        UpperInternal = 11
        UpperRight = 12
        LeftBay = 13
        Internal = 14
        Right = 15
        Undefined = 16
    End Enum

    Enum DesignCriteriaAxis
        XY = 0
        Z = 1
    End Enum

    ''' <summary>
    ''' FENVAVIA and CellBeam take different branches for the secondary composite inertia, the
    ''' effective primary widths of end rows, the inertias used in the deflections, and the
    ''' effective floor length and width formulas.
    ''' </summary>
    Public Enum BeamTypes

        CellBeam = 0
        FENVAVIA = 1
    End Enum

    ''' <summary>
    ''' Raised for every accepted change to an input on this object or on any owned input object,
    ''' after the analysis has already been marked out of date.
    ''' </summary>
    Public Event InputValueUpdated(PropertyName As String, FromValue As String, ToValue As String)

    Public Property DesignCode() As DesignCodes
        Get
            Return m_DesignCode
        End Get
        Set(ByVal value As DesignCodes)
            ' The event fires only when the value really changes, so assigning the current code
            ' leaves the cached results valid.
            Dim OldValue As DesignCodes = m_DesignCode
            m_DesignCode = value
            If OldValue <> m_DesignCode Then
                InputValueChanged("DesignCode", CStr(OldValue), CStr(m_DesignCode))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Number of bays in x direction 
    ''' </summary>
    ''' <value>Long Value Greater or equal to 1</value>
    ''' <returns>Long Value</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">Thrown when value is less than 1</exception>
    ''' <remarks></remarks>

    Public Property FVSNumberofBaysX() As Long
        Get
            Return lNumberOfBaysX
        End Get
        Set(ByVal value As Long)
            ' Values below 1 throw before anything changes. An equal value is ignored, so the bays
            ' and the cached results stay as they are.
            If value < 1 Then Throw New ArgumentOutOfRangeException("Class FVS: Property Set FVSNumberofBaysX Value should be greater or equal to 1")
            If lNumberOfBaysX <> value Then
                Dim OldNumberOfBays As Long
                Dim i As Long
                OldNumberOfBays = lNumberOfBaysX
                lNumberOfBaysX = value
                ' On shrink, the slots from the new count up to the old upper bound are released
                ' before the trim. Example: going from 4 to 2 clears slots 2, 3 and 4, then ReDim
                ' keeps slots 0 to 2, leaving slot 2 empty just beyond the valid range.
                If value < OldNumberOfBays Then
                    For i = value To lColumns.GetLength(0) - 1
                        lColumns(i) = Nothing
                    Next
                End If
                ReDim Preserve lColumns(lNumberOfBaysX)
                ' On growth, every slot from the old count to the new upper bound gets a fresh
                ' Column wired to ColumnInputValueUpdated. Example: going from 2 to 4 fills slots
                ' 2, 3 and 4. Existing columns keep their inputs because ReDim Preserve keeps
                ' their references.
                If value > OldNumberOfBays Then
                    For i = OldNumberOfBays To lColumns.GetLength(0) - 1
                        lColumns(i) = New Column()
                        AddHandler lColumns(i).InputPropertyValueChanged, AddressOf ColumnInputValueUpdated
                    Next
                End If
                ' Any change of grid size discards all bays and their results, because OneInd
                ' depends on the x count and every bay's type and neighbours change with it.
                ResetBays()
                InputValueChanged("Number of bays X direction", CStr(OldNumberOfBays), CStr(value))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Number of bays in y direction 
    ''' </summary>
    ''' <value>Long Value Greater or equal to 1</value>
    ''' <returns>Long Value</returns>
    ''' <exception cref="System.ArgumentOutOfRangeException">Thrown when value is less than 1</exception>
    ''' <remarks></remarks>
    Public Property FVSNumberofBaysY() As Long
        Get
            Return lNumberOfBaysY
        End Get
        Set(ByVal value As Long)
            ' Follows the same rules as the x setter, applied to lRows with RowInputValueUpdated
            ' as the handler.
            If value < 1 Then Throw New ArgumentOutOfRangeException("Class FVS: Property Set FVSNumberofBaysY Value should be greater or equal to 1")
            If lNumberOfBaysY <> value Then

                Dim OldNumberOfBays As Long
                Dim i As Long
                OldNumberOfBays = lNumberOfBaysY
                lNumberOfBaysY = value
                If value < OldNumberOfBays Then
                    For i = value To lRows.GetLength(0) - 1
                        lRows(i) = Nothing
                    Next
                End If
                ReDim Preserve lRows(lNumberOfBaysY)
                If value > OldNumberOfBays Then
                    For i = OldNumberOfBays To lRows.GetLength(0) - 1
                        lRows(i) = New Row()
                        AddHandler lRows(i).InputPropertyValueChanged, AddressOf RowInputValueUpdated
                    Next
                End If
                ResetBays()
                InputValueChanged("Number of bays Y direction", CStr(OldNumberOfBays), CStr(value))

            End If
        End Set
    End Property

    ''' <summary>
    ''' Row Class ( Span and Concrete Slab Deflection in y direction ) 
    ''' </summary>
    ''' <value>Rows dimension less or equal to Number of bays in y direction</value>
    ''' <returns>Row Class</returns>
    ''' <remarks>This class represent the row in the plan layout view</remarks>
    Default Public ReadOnly Property FVSRow(Index As Long) As Row
        Get
            ' Valid indices are 0 to nY-1. Because this is the Default property, obj(j) on an
            ' FVSMain reads a row through here.
            If Index < 0 Or Index > lNumberOfBaysY - 1 Then Throw New ArgumentOutOfRangeException("Class FVS: Property Get FVSRow", "Index: " & CStr(Index) & " is out of range (0" & CStr(lNumberOfBaysY - 1) & ")")
            ' Recorded so that a change made on the row just fetched, as in obj(2).Span = x, is
            ' reported with index 2 by RowInputValueUpdated.
            lastrowindex = Index
            Return lRows(Index)
        End Get
    End Property

    ''' <summary>
    ''' Column Class ( Span and Beam Deflection in x direction ) 
    ''' </summary>
    ''' <value>Columns dimension less or equal to Number of bays in x direction</value>
    ''' <returns>Column Class</returns>
    ''' <remarks>This class represent the column in the plan layout view</remarks>
    Public ReadOnly Property FVSColumn(Index As Long) As Column
        Get
            If Index < 0 Or Index > lNumberOfBaysX - 1 Then Throw New ArgumentOutOfRangeException("Class FWS: Property Get FWSColumn", "Index: " & CStr(Index) & " is out of range (0" & CStr(lNumberOfBaysX - 1) & ")")
            ' The same bookkeeping for columns, read by ColumnInputValueUpdated when a column
            ' reports a change.
            lastcolumnindex = Index
            Return lColumns(Index)
        End Get
    End Property

    ''' <summary>
    ''' Beams Class ( Main beams arrangement ) 
    ''' </summary>
    ''' <value>Read only</value>
    ''' <returns>BeamsArrangements Class</returns>
    ''' <remarks>See help for the deatils of the BeamsArrangements class properties</remarks>
    Public ReadOnly Property FVSBeamArrangements() As BeamsArrangements
        Get
            Return lBeamsArrangement
        End Get
    End Property

    ''' <summary>
    ''' DesignCriteria Class ( Design Criteria from design brief ) 
    ''' </summary>
    ''' <value>Read only</value>
    ''' <returns>DesignCriteria Class</returns>
    ''' <remarks>See help for the deatils of the DesignCriteria class properties</remarks>
    Public ReadOnly Property FVSDesignCriteria() As DesignCriteria
        Get
            Return lDesignCriteria
        End Get
    End Property

    ''' <summary>
    ''' Loadings Class 
    ''' </summary>
    ''' <value>Read only</value>
    ''' <returns>Loadings Class</returns>
    ''' <remarks>See help for the deatils of the Loadings class properties</remarks>
    Public ReadOnly Property FVSLoadings() As Loadings
        Get
            Return lLoadings
        End Get
    End Property

    ''' <summary>
    ''' Slab Details Class 
    ''' </summary>
    ''' <value>Read only</value>
    ''' <returns>SlabDetails Class</returns>
    ''' <remarks>See help for the deatils of the SlabDetails class properties</remarks>
    Public ReadOnly Property FVSSlabDetails() As SlabDetails
        Get
            Return lSlabDetails
        End Get
    End Property

    ''' <summary>
    ''' Read only for bay class
    ''' </summary>
    ''' <param name="IndexX"></param>
    ''' <param name="IndexY"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSBay(IndexX As Long, IndexY As Long) As Bay
        Get
            ' Indices above the last bay throw. Reading a bay runs Analyse first when inputs have
            ' changed, so any exception from Analyse, such as a frequency below 3 Hz, surfaces
            ' here.
            If IndexX > lNumberOfBaysX - 1 Then Throw New ArgumentOutOfRangeException("Class FVS: Property Get FVSBay", "IndexX: " & CStr(IndexX) & " is out of range (0-" & CStr(lNumberOfBaysX - 1) & ")")
            If IndexY > lNumberOfBaysY - 1 Then Throw New ArgumentOutOfRangeException("Class FVS: Property Get FVSBay", "IndexY: " & CStr(IndexY) & " is out of range (0-" & CStr(lNumberOfBaysY - 1) & ")")
            If Not AnalyseDoneFlag Then Analyse()
            Return lBays(OneInd(IndexX, IndexY))
        End Get
    End Property

    ''' <summary>
    ''' Get the IndexX od the critical Bay
    ''' </summary>
    ''' <returns>IndexX of the critical Bey</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSCriticalBayIndexX As Long
        Get
            ' This getter and the other critical-result getters share one pattern: run Analyse
            ' only when AnalyseDoneFlag is False, then return the field copied at the end of that
            ' run.
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSCriticalBayIndexX
        End Get
    End Property

    ''' <summary>
    ''' Get the IndexY of the critcal Bay
    ''' </summary>
    ''' <value></value>
    ''' <returns>IndexY of the critical Bay</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSCriticalBayIndexY As Long
        Get
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSCriticalBayIndexY
        End Get
    End Property

    ''' <summary>
    ''' Get the Critcal Modal Mass
    ''' </summary>
    ''' <returns>Critcal  Modal Mass at the  Critcal Bay</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSCriticalModalMass As Double
        Get
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSCriticalModalMass
        End Get
    End Property

    ''' <summary>
    ''' Get the Critical fundamental frequency
    ''' </summary>
    ''' <returns>Critical fundemental frequency</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSCriticalFundamentalFrequency As Double
        Get
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSCriticalFundamentalFrequency
        End Get
    End Property

    ''' <summary>
    ''' Get Response Acceleration
    ''' </summary>
    ''' <returns>Response acceleration at the critical bay</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSResponseAcceleration As Double
        Get
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSResponseAccelaration
        End Get
    End Property

    ''' <summary>
    ''' Get response factor
    ''' </summary>
    ''' <returns>response factor at the critical bay</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSResponseFactor As Double
        Get
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSResponseFactor
        End Get
    End Property

    ''' <summary>
    ''' Get Weighting ratio
    ''' </summary>
    ''' <returns>Weighting factor at the critcal bay</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FVSWeightingRatio As Double
        Get
            If Not AnalyseDoneFlag Then Analyse()
            Return lFVSWeightingRatio
        End Get
    End Property

    ''' <summary>
    ''' Class Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' The defaults give a four-by-one grid: four columns along x and a single row along y.
        lNumberOfBaysX = 4
        lNumberOfBaysY = 1
        ' ReDim n gives slots 0 to n, but the loops below fill only 0 to n-1. The extra slot stays
        ' Nothing until a bay-count setter grows the array.
        ReDim lRows(lNumberOfBaysY)
        ReDim lColumns(lNumberOfBaysX)
        For i As Long = 0 To lNumberOfBaysY - 1
            lRows(i) = New Row()
            AddHandler lRows(i).InputPropertyValueChanged, AddressOf RowInputValueUpdated
        Next
        For i As Long = 0 To lNumberOfBaysX - 1
            lColumns(i) = New Column()
            AddHandler lColumns(i).InputPropertyValueChanged, AddressOf ColumnInputValueUpdated
        Next
        AnalyseDoneFlag = False
        ' The input groups are created after the row and column arrays. Assigning them to the
        ' WithEvents fields attaches their change handlers.
        lBeamsArrangement = New BeamsArrangements()
        lDesignCriteria = New DesignCriteria()
        lLoadings = New Loadings()
        lSlabDetails = New SlabDetails()
        ' Builds the bay array for the default grid, since Analyse writes into one existing Bay
        ' per grid cell.
        ResetBays()
    End Sub

    ''' <summary>
    ''' class destructor
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Finalize()
        ' Drops the references to rows, columns, bays and input groups. Exceptions raised while
        ' clearing are caught and ignored.
        Try
            For i As Long = 0 To lNumberOfBaysY - 1
                lRows(i) = Nothing
            Next
            For i As Long = 0 To lNumberOfBaysX - 1
                lColumns(i) = Nothing
            Next
            If Not lBays Is Nothing Then
                For i As Long = 0 To lBays.GetLength(0) - 1
                    lBays(i) = Nothing
                Next
            End If
            lBeamsArrangement = Nothing
            lDesignCriteria = Nothing
            lLoadings = Nothing
            lSlabDetails = Nothing
            lRows = Nothing
            lColumns = Nothing
            lBays = Nothing
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Get the type of the Bay, depending on the index location
    ''' </summary>
    ''' <param name="i">the IndexX location of the Bay</param>
    ''' <param name="j">the IndexY location of the Bay</param>
    ''' <returns>the Type if the Bay</returns>
    ''' <remarks></remarks>
    Private Function BayType(ByVal i As Long, ByVal j As Long) As BayTypes
        ' Decides the type from the grid shape first and the position second: a one-by-one grid,
        ' then a single row (j ignored), then a single column (i ignored), then the bottom row,
        ' top row and middle rows, each split into left, internal and right. Every path assigns a
        ' type, so Undefined is only the starting value. Example: nX = 4, nY = 3 and (i, j) = (3,
        ' 1) gives Right.
        BayType = BayTypes.Undefined
        ' i = index in x direction and j = index in y direction
        If lNumberOfBaysX = 1 And lNumberOfBaysY = 1 Then
            BayType = BayTypes.OnlyOne
        ElseIf lNumberOfBaysY = 1 Then
            If i = 0 Then
                BayType = BayTypes.OneRowLeft
            ElseIf i = lNumberOfBaysX - 1 Then
                BayType = BayTypes.OneRowRight
            Else
                BayType = BayTypes.OneRowInternal
            End If
        ElseIf lNumberOfBaysX = 1 Then
            If j = 0 Then
                BayType = BayTypes.OneColumnLower
            ElseIf j = lNumberOfBaysY - 1 Then
                BayType = BayTypes.OneColumnUpper
            Else
                BayType = BayTypes.OneColumnInternal
            End If
        ElseIf j = 0 Then ' first row bays
            If i = 0 Then
                BayType = BayTypes.LowerLeft
            ElseIf i = lNumberOfBaysX - 1 Then
                BayType = BayTypes.LowerRight
            Else
                BayType = BayTypes.LowerInternal
            End If
        ElseIf j = lNumberOfBaysY - 1 Then
            If i = 0 Then
                BayType = BayTypes.UpperLeft
            ElseIf i = lNumberOfBaysX - 1 Then
                BayType = BayTypes.UpperRight
            Else
                BayType = BayTypes.UpperInternal
            End If
        Else
            If i = 0 Then
                BayType = BayTypes.LeftBay
            ElseIf i = lNumberOfBaysX - 1 Then
                BayType = BayTypes.Right
            Else
                BayType = BayTypes.Internal
            End If
        End If
    End Function

    ''' <summary>
    ''' SubRoutine calculates all relevant parameters
    ''' </summary>
    ''' <remarks> </remarks>
    Public Sub Analyse()
        Dim i As Long, j As Long, NumberOfSecondaryBeams As Double, BT As BayTypes
        Dim b1 As Double, b2 As Double, b3 As Double, b4 As Double
        Dim L1 As Double, L2 As Double, L3 As Double
        Dim K As Double
        Dim b As Double, tf As Double, r As Double, tw As Double, B_ As Double, tf_ As Double, r_ As Double, tw_ As Double, H As Double
        Dim AeTu As Double, AewTu As Double, AbT As Double, YbTu As Double, YbTt As Double
        Dim Aeted As Double, Aewed As Double, AbS As Double, YbTld As Double, YbTl As Double
        Dim ATotal As Double, YbT As Double, Iss As Double, Ip As Double, Ic As Double
        Dim EIstcU As Double, EIstscU As Double, EIstc As Double, EIstsc As Double
        Dim m1 As Double, Lsp As Double, beffmaxp As Double, beffmaxs As Double
        Dim YSt As Double, YCT As Double, hs As Double, Ecu As Double
        Dim tt As Double, tb As Double, Aef As Double, Aefe As Double, YbL As Double, AbL As Double
        Dim beffmax As Double, RibSpacing As Double, beffeff As Double, hr As Double, Ce As Double
        Dim hp As Double, ap As Double, ST As Double, WCR As Double, WTR As Double, yp As Double, Ixp As Double
        Dim ks1 As Double, y As Double, YCTI As Double
        Dim AreaBay As Double, A1 As Double, A2 As Double, ALOne As Double, ALTwo As Double
        Dim lTotalMass As Double, App As Double, AppPrim As Double, Ler As Double, LeaPrim As Double, As_ As Double, AApWeightBeam As Double
        Dim ConcreteDensity As Double, ASupDeck As Double, ACU As Double, SlabMass As Double
        Dim TotalDL As Double, TotalSL As Double
        Dim Lea As Double
        Dim AdjacentRowDiffers As Boolean
        Dim BayLspan As Double, BayInertia As Double, AdjacentSpan As Double, supportingBeamCompositeInertia As Double
        Dim E As Double, Bb As Double, BoneSB As Double, BoneSP As Double, BoneS As Double, BoneP As Double
        Dim DeflCF As Double, DeflCP As Double
        Dim Wb As Double, PrimarySpan As Double, N1 As Double
        Dim na As Double, nay As Double, nb As Double, nbx As Double
        Dim Leap As Double, Leaf As Double, Ksup As Double, BayWidth As Double, Mv As Double
        Dim WeightingRatio As Double
        Dim WalkerWeight As Double = 746.0
        Dim ResponseAcceleration As Double
        Dim Psi As Double
        Dim ResponseFactor As Double
        Dim TotalRowSpans As Double = 0
        Dim TotalSpans As Double = 0
        Dim MaxResponseFactor As Double

        ' Total floor length along x. Further down it is used only to cap the effective floor
        ' width Leaf.
        For i = 0 To lNumberOfBaysX - 1
            TotalSpans = TotalSpans + lColumns(i).Span
        Next i

        For j = 0 To lNumberOfBaysY - 1
            ' After this loop TotalRowSpans is the total floor length in Y. It is used only as a cap
            ' on the effective floor length.
            TotalRowSpans = TotalRowSpans + lRows(j).Span
        Next j

        ' Converts the beam count into the number of strips between beams: no secondary beams
        ' gives 1 and two secondary beams gives 3. Example: a 9 m column span with one secondary
        ' beam gives b = 9/2 = 4.5.
        NumberOfSecondaryBeams = lBeamsArrangement.SecondaryBeamArrangement + 1
        For i = 0 To lNumberOfBaysX - 1 ' primary i.e in x direction
            For j = 0 To lNumberOfBaysY - 1 ' secondary i.e in the y direction
                ' Each bay takes b and L_prim from its column and L_sec from its row. All bays in
                ' one column therefore share b and L_prim, and all bays in one row share L_sec.
                lBays(OneInd(i, j)).b = (lColumns(i).Span) / NumberOfSecondaryBeams
                lBays(OneInd(i, j)).L_sec = lRows(j).Span
                lBays(OneInd(i, j)).L_prim = lColumns(i).Span
            Next j
        Next i


        ' Turns the value back into the number of secondary beams. From here on, a value above 0
        ' means secondary beams exist and the primary beam is analysed.
        NumberOfSecondaryBeams -= 1

        ' Sets two widths per bay and direction. The effective slab widths (b_eff_max_*) are used
        ' for composite action and the load widths (b_Load_*) for the deflections. Along x, b is
        ' averaged with each neighbour's b; along y, L_sec is averaged with each neighbouring row.
        ' The effective width takes the smallest candidate and the load width the largest.
        For i = 0 To lNumberOfBaysX - 1    'CALC EFFECTIVE FLOOR WIDTHS
            For j = 0 To lNumberOfBaysY - 1
                BT = BayType(i, j)
                lBays(OneInd(i, j)).BayType = BT
                ' A lone bay has no neighbours, so both widths are half of its own dimensions.
                If BT = BayTypes.OnlyOne Then
                    lBays(OneInd(i, j)).NAdjacentBays = 0
                    lBays(OneInd(i, j)).b_eff_max_sec = lBays(OneInd(i, j)).b / 2
                    lBays(OneInd(i, j)).b_eff_max_prim = lBays(OneInd(i, j)).L_sec / 2
                    lBays(OneInd(i, j)).b_Load_Sec = (lBays(OneInd(i, j)).b_eff_max_sec)
                    lBays(OneInd(i, j)).b_Load_Prim = (lBays(OneInd(i, j)).b_eff_max_prim)

                ElseIf BT = BayTypes.OneRowLeft Then
                    lBays(OneInd(i, j)).NAdjacentBays = 0
                    ' Example: b = 4.5 here and 3.0 in the next bay gives b1 = 3.75. With
                    ' secondary beams the effective width is min(4.5, 3.75) = 3.75 and the load
                    ' width is max = 4.5.
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    ' With secondary beams, the bay's own beam spacing b is also a candidate.
                    ' Without them, only the averages with the neighbouring bays count.
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b1)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b1)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b1
                        lBays(OneInd(i, j)).b_Load_Sec = b1
                    End If
                    lBays(OneInd(i, j)).b_eff_max_prim = lBays(OneInd(i, j)).L_sec / 2
                    lBays(OneInd(i, j)).b_Load_Prim = lBays(OneInd(i, j)).b_eff_max_prim
                ElseIf BT = BayTypes.OneRowInternal Then
                    lBays(OneInd(i, j)).NAdjacentBays = 0
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(Math.Min(lBays(OneInd(i, j)).b, b1), b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(Math.Max(lBays(OneInd(i, j)).b, b1), b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(b1, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(b1, b2)
                    End If
                    lBays(OneInd(i, j)).b_eff_max_prim = lBays(OneInd(i, j)).L_sec / 2
                    lBays(OneInd(i, j)).b_Load_Prim = lBays(OneInd(i, j)).b_eff_max_prim
                ElseIf BT = BayTypes.OneRowRight Then
                    lBays(OneInd(i, j)).NAdjacentBays = 0
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b2
                        lBays(OneInd(i, j)).b_Load_Sec = b2
                    End If
                    lBays(OneInd(i, j)).b_eff_max_prim = lBays(OneInd(i, j)).L_sec / 2
                    lBays(OneInd(i, j)).b_Load_Prim = lBays(OneInd(i, j)).b_eff_max_prim
                ElseIf BT = BayTypes.OneColumnLower Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    ' Average with the row above. Example: L_sec of 6 here and 8 above gives b3 =
                    ' 7.
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_sec = lBays(OneInd(i, j)).b / 2
                    lBays(OneInd(i, j)).b_Load_Sec = lBays(OneInd(i, j)).b_eff_max_sec
                    lBays(OneInd(i, j)).b_eff_max_prim = b3
                    lBays(OneInd(i, j)).b_Load_Prim = b3
                    ' Cell beams whose primary edge beams do not carry cladding also consider half
                    ' this bay's L_sec. With the spans above, the effective width becomes min(3,
                    ' 7) = 3 and the load width 7.
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b3)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b3)
                    End If
                ElseIf BT = BayTypes.OneColumnInternal Then
                    ' NAdjacentBays records how many rows border this one: 0 for a single row, 1
                    ' for bottom and top rows, and 2 for middle rows. The Lea formula further down
                    ' switches on it.
                    lBays(OneInd(i, j)).NAdjacentBays = 2
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_sec = lBays(OneInd(i, j)).b / 2
                    lBays(OneInd(i, j)).b_Load_Sec = lBays(OneInd(i, j)).b_eff_max_sec
                    lBays(OneInd(i, j)).b_eff_max_prim = Math.Min(b3, b4)
                    lBays(OneInd(i, j)).b_Load_Prim = Math.Max(b3, b4)
                ElseIf BT = BayTypes.OneColumnUpper Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_sec = lBays(OneInd(i, j)).b / 2
                    lBays(OneInd(i, j)).b_Load_Sec = lBays(OneInd(i, j)).b_eff_max_sec
                    lBays(OneInd(i, j)).b_eff_max_prim = b4
                    lBays(OneInd(i, j)).b_Load_Prim = b4
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b4)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b4)
                    End If
                ElseIf BT = BayTypes.LowerLeft Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b1)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b1)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b1
                        lBays(OneInd(i, j)).b_Load_Sec = b1
                    End If
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = b3
                    lBays(OneInd(i, j)).b_Load_Prim = b3
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b3)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b3)
                    End If
                ElseIf BT = BayTypes.LowerInternal Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(Math.Min(lBays(OneInd(i, j)).b, b1), b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(Math.Max(lBays(OneInd(i, j)).b, b1), b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(b1, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(b1, b2)
                    End If
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = b3
                    lBays(OneInd(i, j)).b_Load_Prim = b3
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b3)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b3)
                    End If
                ElseIf BT = BayTypes.LowerRight Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b2
                        lBays(OneInd(i, j)).b_Load_Sec = b2
                    End If
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = b3
                    lBays(OneInd(i, j)).b_Load_Prim = b3
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b3)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b3)
                    End If
                ElseIf BT = BayTypes.UpperLeft Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b1)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b1)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b1
                        lBays(OneInd(i, j)).b_Load_Sec = b1
                    End If
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = b4
                    lBays(OneInd(i, j)).b_Load_Prim = b4
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b4)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b4)
                    End If
                ElseIf BT = BayTypes.UpperInternal Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(Math.Min(lBays(OneInd(i, j)).b, b1), b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(Math.Max(lBays(OneInd(i, j)).b, b1), b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(b1, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(b1, b2)
                    End If
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = b4
                    lBays(OneInd(i, j)).b_Load_Prim = b4
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b4)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b4)
                    End If
                ElseIf BT = BayTypes.UpperRight Then
                    lBays(OneInd(i, j)).NAdjacentBays = 1
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b2
                        lBays(OneInd(i, j)).b_Load_Sec = b2
                    End If
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = b4
                    lBays(OneInd(i, j)).b_Load_Prim = b4
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False Then
                        lBays(OneInd(i, j)).b_eff_max_prim = Math.Min((lBays(OneInd(i, j)).L_sec / 2), b4)
                        lBays(OneInd(i, j)).b_Load_Prim = Math.Max((lBays(OneInd(i, j)).L_sec / 2), b4)
                    End If
                ElseIf BT = BayTypes.LeftBay Then
                    ' Middle rows average with both the row below (b4) and the row above (b3). The
                    ' cell beam edge adjustment does not apply to them.
                    lBays(OneInd(i, j)).NAdjacentBays = 2
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b1)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b1)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b1
                        lBays(OneInd(i, j)).b_Load_Sec = b1
                    End If
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = Math.Min(b4, b3)
                    lBays(OneInd(i, j)).b_Load_Prim = Math.Max(b4, b3)
                ElseIf BT = BayTypes.Internal Then
                    lBays(OneInd(i, j)).NAdjacentBays = 2
                    b1 = (lBays(OneInd(i, j)).b + lBays(OneInd(i + 1, j)).b) / 2.0
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(Math.Min(lBays(OneInd(i, j)).b, b1), b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(Math.Max(lBays(OneInd(i, j)).b, b1), b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(b1, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(b1, b2)
                    End If
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = Math.Min(b4, b3)
                    lBays(OneInd(i, j)).b_Load_Prim = Math.Max(b4, b3)
                ElseIf BT = BayTypes.Right Then
                    lBays(OneInd(i, j)).NAdjacentBays = 2
                    b2 = (lBays(OneInd(i - 1, j)).b + lBays(OneInd(i, j)).b) / 2.0
                    If NumberOfSecondaryBeams > 0.0 Then
                        lBays(OneInd(i, j)).b_eff_max_sec = Math.Min(lBays(OneInd(i, j)).b, b2)
                        lBays(OneInd(i, j)).b_Load_Sec = Math.Max(lBays(OneInd(i, j)).b, b2)
                    Else
                        lBays(OneInd(i, j)).b_eff_max_sec = b2
                        lBays(OneInd(i, j)).b_Load_Sec = b2
                    End If
                    b4 = (lBays(OneInd(i, j - 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    b3 = (lBays(OneInd(i, j + 1)).L_sec + lBays(OneInd(i, j)).L_sec) / 2.0
                    lBays(OneInd(i, j)).b_eff_max_prim = Math.Min(b4, b3)
                    lBays(OneInd(i, j)).b_Load_Prim = Math.Max(b4, b3)
                Else
                    ' BayType always returns one of the types handled above, so this line is
                    ' reached only if a new type is added without a matching branch.
                    Stop ' error
                End If
            Next j
        Next i

        ' Slab depth, scaled by 0.001 like the beam depths. It is reused for the composite
        ' sections, the dynamic slab inertia and the slab mass.
        hs = lSlabDetails.SlabDepth * 0.001 ' Total depth of the concrete slab

        ' modular ratio
        If lSlabDetails.ConcreteType = ConcreteTypes.Normal Then
            Ecu = 205 / 38

        Else
            Ecu = 205 / 22
        End If

        For i = 0 To lNumberOfBaysX - 1 ' primary direction i.e. x direction
            For j = 0 To lNumberOfBaysY - 1 ' secondary directon i.e y direction
                ' Calc AbT (Area of the top flanges)

                b = lColumns(i).SectionTop.b
                tf = lColumns(i).SectionTop.tflange
                r = lColumns(i).SectionTop.root
                tw = lColumns(i).SectionTop.tweb
                B_ = lColumns(i).SectionBot.b
                tf_ = lColumns(i).SectionBot.tflange
                r_ = lColumns(i).SectionBot.root
                tw_ = lColumns(i).SectionBot.tweb
                ' Primary beam: the section is treated as two tees meeting at mid-depth, an upper
                ' one from SectionTop and a lower one from SectionBot, each made of a flange plus
                ' half the web.
                H = lColumns(i).Depth * 0.001

                AeTu = b * tf
                AewTu = (H / 2 - tf) * tw ' Area of the effective area of the upper web
                AbT = AeTu + AewTu

                YbTu = (H / 2 - tf) * 0.5
                ' Centroid of the upper tee measured down from the top face, with the flange
                ' centre at tf/2 and the web centre at tf + (H/2 - tf)/2. Example: b = 0.2, tf =
                ' 0.01, tw = 0.008 and H = 0.5 give areas 0.002 and 0.00192, and YbTt =
                ' 0.0002596/0.00392 ≈ 0.066.
                YbTt = ((AeTu * tf / 2) + (AewTu * (tf + YbTu))) / AbT

                Aeted = B_ * tf_
                Aewed = (H / 2 - tf_) * tw_
                AbS = Aeted + Aewed

                YbTld = (H / 2 - tf_) * 0.5
                ' The same calculation for the lower tee, measured up from the bottom face.
                YbTl = ((Aeted * tf_ / 2) + (Aewed * (tf_ + YbTld))) / AbS
                ATotal = AbT + AbS
                ' Stored on the column because the beam mass step further down multiplies it by
                ' span.
                lColumns(i).A_Total = ATotal

                ' Primary beam inertias are computed only when secondary beams exist; otherwise
                ' these bay fields are not written here. The frequency step then uses the
                ' secondary direction alone.
                If NumberOfSecondaryBeams > 0.0 Then
                    ' Neutral axis of the steel measured from the bottom, with the lower tee at
                    ' YbTl and the upper tee at H - YbTt.
                    YbT = (AbS * YbTl + AbT * (H - YbTt)) / (AbS + AbT)

                    ' Own inertias of each flange and half-web rectangle about their own centres.
                    ' Ic then adds the parallel-axis terms of both tees about YbT.
                    Iss = (b * tf ^ 3 / 12.0) + (tw * (H / 2 - tf) ^ 3 / 12.0) ' inertia of the steel from the top 
                    Ip = (B_ * tf_ ^ 3 / 12.0) + (tw_ * (H / 2 - tf_) ^ 3 / 12.0) 'inertia of the steel from the bottom
                    Ic = (AbT * (H - YbT - YbTt) ^ 2) + (AbS * (YbT - YbTl) ^ 2)
                    EIstcU = Iss + Ip + Ic
                    ' Cell beams with cladding-carrying primary edge beams on a single-row grid
                    ' get a fixed primary inertia of 1000 instead of the section value. The
                    ' composite value below gets the same override.
                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding And lNumberOfBaysY = 1 Then
                        EIstcU = 1000.0
                    End If

                    lBays(OneInd(i, j)).PrimaryBeamNonCompositeInertia = EIstcU

                    ' effective concrete on the primary direction
                    L1 = lColumns(i).Span

                    If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
                        ' Concrete depth counted for composite action: the part above the deck
                        ' profile for a metal deck, and the full depth for both concrete
                        ' constructions.
                        m1 = hs - lSlabDetails.DeckProfile.hp

                    Else
                        If lSlabDetails.ConstructionType = ConstructionTypes.Solid Then
                            m1 = hs
                        ElseIf lSlabDetails.ConstructionType = ConstructionTypes.PrecastComposite Then
                            m1 = hs
                        End If
                    End If


                    ' Effective slab width for the primary beam. Interior rows use a quarter of
                    ' the span; a single row, or a cell beam end row without cladding-carrying
                    ' edge beams, uses an eighth. Precast construction halves both. Example: a 9 m
                    ' span in an interior row gives 2.25, cut to b_eff_max_prim if that is
                    ' smaller.
                    If lNumberOfBaysY = 1 Or (lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding = False And (j = 0 Or j = lNumberOfBaysY - 1)) Then
                        If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
                            Lsp = L1 / 8.0
                        Else
                            If lSlabDetails.ConstructionType = ConstructionTypes.Solid Then
                                Lsp = L1 / 8.0
                            ElseIf lSlabDetails.ConstructionType = ConstructionTypes.PrecastComposite Then
                                Lsp = L1 / 16.0
                            End If
                        End If
                    Else
                        If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
                            Lsp = L1 / 4.0
                        Else
                            If lSlabDetails.ConstructionType = ConstructionTypes.Solid Then
                                Lsp = L1 / 4.0
                            ElseIf lSlabDetails.ConstructionType = ConstructionTypes.PrecastComposite Then
                                Lsp = L1 / 8.0
                            End If
                        End If
                    End If

                    beffmaxp = lBays(OneInd(i, j)).b_eff_max_prim
                    If Lsp > beffmaxp Then Lsp = beffmaxp


                    ' modular ratio for short term loading
                    YSt = Lsp * m1 / Ecu

                    'inertia of the concrete in the primary direction 
                    Ip = Lsp / Ecu * m1 ^ 3 / 12.0

                    ' The slab strip is a transformed area YSt = Lsp*m1/Ecu whose centre sits at H
                    ' + hs - m1/2 above the beam bottom, and YCT is the combined neutral axis. Ip
                    ' now holds the strip's own inertia, because the steel value is already inside
                    ' EIstcU.
                    YCT = ((ATotal * YbT) + (YSt * (H + hs - m1 / 2.0))) / (ATotal + YSt)


                    ' Parallel-axis sum of the steel inertia, the strip's own inertia, and both
                    ' areas shifted to YCT.
                    EIstscU = EIstcU + Ip + (ATotal * (YCT - YbT) ^ 2) + (YSt * (H + hs - m1 / 2.0 - YCT) ^ 2)

                    If lBeamsArrangement.BeamType = BeamTypes.CellBeam And lBeamsArrangement.PrimaryEdgeBeamsSupportingCladding And lNumberOfBaysY = 1 Then
                        EIstscU = 1000.0
                    End If
                    lBays(OneInd(i, j)).PrimaryBeamCompositeInertia = EIstscU

                    lBays(OneInd(i, j)).EffectiveCompositeSlabWidthPrimaryDirection = Lsp

                End If

                'lower span
                b = lRows(j).SectionTop.b
                tf = lRows(j).SectionTop.tflange
                r = lRows(j).SectionTop.root
                tw = lRows(j).SectionTop.tweb
                B_ = lRows(j).SectionBot.b
                tf_ = lRows(j).SectionBot.tflange
                r_ = lRows(j).SectionBot.root
                tw_ = lRows(j).SectionBot.tweb
                H = lRows(j).Depth * 0.001

                ' Secondary beam from the row's sections, built exactly like the primary steel
                ' section. Unlike the primary beam, it is computed whether or not secondary beams
                ' exist.
                AeTu = b * tf

                AewTu = (H / 2 - tf) * tw
                AbT = AeTu + AewTu

                YbTu = (H / 2 - tf) * 0.5
                YbTt = ((AeTu * tf / 2) + (AewTu * (tf + YbTu))) / AbT

                Aeted = B_ * tf_
                Aewed = (H / 2 - tf_) * tw_
                AbS = Aeted + Aewed

                YbTld = (H / 2 - tf_) * 0.5
                YbTl = ((Aeted * tf_ / 2) + (Aewed * (tf_ + YbTld))) / AbS
                ATotal = AbT + AbS
                lRows(j).A_Total = ATotal


                YbT = (AbS * YbTl + AbT * (H - YbTt)) / (AbS + AbT)


                Iss = (b * tf ^ 3 / 12.0) + (tw * (H / 2 - tf) ^ 3 / 12.0) ' inertia of the steel from the top 
                Ip = (B_ * tf_ ^ 3 / 12.0) + (tw_ * (H / 2 - tf_) ^ 3 / 12.0)
                Ic = (AbT * (H - YbT - YbTt) ^ 2) + (AbS * (YbT - YbTl) ^ 2)
                EIstcU = Iss + Ip + Ic ' only steel
                lBays(OneInd(i, j)).SecondaryBeamNonCompositeInertia = EIstcU

                ' effective concrete on the lower direction
                L1 = lRows(j).Span

                ' Cell beams use the same strip model as the primary beam. The width is L/8
                ' (precast L/16) when only one bay exists along x, L/4 (precast L/8) otherwise,
                ' and is capped by b_eff_max_sec.
                If lBeamsArrangement.BeamType = BeamTypes.CellBeam Then ' Cell Beams
                    If lNumberOfBaysX = 1 Then
                        If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
                            Lsp = L1 / 8.0
                            m1 = hs - lSlabDetails.DeckProfile.hp
                        Else
                            If lSlabDetails.ConstructionType = ConstructionTypes.Solid Then
                                Lsp = L1 / 8.0
                                m1 = hs
                            ElseIf lSlabDetails.ConstructionType = ConstructionTypes.PrecastComposite Then
                                Lsp = L1 / 16.0
                                m1 = hs
                            End If
                        End If
                    Else
                        If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
                            Lsp = L1 / 4.0
                            m1 = hs - lSlabDetails.DeckProfile.hp
                        Else
                            If lSlabDetails.ConstructionType = ConstructionTypes.Solid Then
                                Lsp = L1 / 4.0
                                m1 = hs
                            ElseIf lSlabDetails.ConstructionType = ConstructionTypes.PrecastComposite Then
                                Lsp = L1 / 8.0
                                m1 = hs
                            End If
                        End If
                    End If

                    beffmaxs = lBays(OneInd(i, j)).b_eff_max_sec

                    If Lsp > beffmaxs Then Lsp = beffmaxs

                    If lSlabDetails.ConcreteType = ConcreteTypes.Normal Then
                        Ecu = 205 / 38
                    Else
                        Ecu = 205 / 22
                    End If

                    ' modular ratio for short term loading

                    YSt = Lsp * m1 / Ecu
                    Ip = Lsp / Ecu * m1 ^ 3 / 12.0
                    YCT = ((ATotal * YbT) + (YSt * (H + hs - m1 / 2.0))) / (ATotal + YSt)
                    EIstc = EIstcU + Ip + (ATotal * (YCT - YbT) ^ 2) + (YSt * (H + hs - m1 / 2.0 - YCT) ^ 2)
                    lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = EIstc
                    lBays(OneInd(i, j)).EffectiveCompositeSlabWidthSecondaryDirection = Lsp
                Else ' UBs 

                    ' Other beams use a ribbed model: a strip RibSpacing wide and tb deep beside
                    ' the steel, plus slab of depth m1 over the rest of beffeff, both divided by
                    ' Ecu.
                    If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
                        m1 = hs - lSlabDetails.DeckProfile.hp
                    Else
                        m1 = hs
                    End If

                    ' tt is the slab depth plus the bottom flange thickness. tb is the clear web
                    ' depth H - tf - tf_ when tt is no more than H - tf, and tt - tf_ otherwise.
                    tt = lSlabDetails.SlabDepth * 0.001 + tf_

                    If tt <= H - tf Then
                        tb = H - (tf + tf_)
                    Else
                        tb = tt - tf_

                    End If

                    Aef = b * tf
                    Aefe = B_ * tf_
                    ' Flange-only centroid: the area-weighted depth from the top (top flange at
                    ' tf/2, bottom flange at H - tf_/2) is subtracted from H to measure it from
                    ' the bottom. AbL is the sum of the two flange areas.
                    YbL = H - (Aef * 0.5 * tf + Aefe * (H - 0.5 * tf_)) / (Aef + Aefe)
                    AbL = Aef + Aefe
                    beffmax = lBays(OneInd(i, j)).b_eff_max_sec

                    If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then

                        ' The strip width is the bottom flange width B_, less 0.1 when the deck
                        ' height is at most 0.08. With one bay along x it is halved and beffeff is
                        ' L/16 instead of L/8. In both cases beffeff is capped at half of
                        ' b_eff_max_sec.
                        If lSlabDetails.DeckProfile.hp <= 0.08 Then
                            RibSpacing = B_ - 0.1
                        Else
                            RibSpacing = B_
                        End If

                        If lNumberOfBaysX = 1 Then
                            RibSpacing = RibSpacing / 2.0
                            beffeff = L1 / 16.0
                        Else
                            beffeff = L1 / 8.0
                        End If
                        If beffeff > beffmax / 2.0 Then beffeff = beffmax / 2.0
                        hr = lSlabDetails.DeckProfile.hp
                    Else

                        ' Precast planks use B_ less 0.15 and fixed caps: L/32 up to 0.5 for one
                        ' bay along x, otherwise L/16 up to 1.0, with no b_eff_max_sec cap.
                        If lSlabDetails.ConstructionType = ConstructionTypes.PrecastComposite Then
                            hr = lSlabDetails.PlankThickness * 0.001
                            RibSpacing = B_ - 0.15
                            If lNumberOfBaysX = 1 Then
                                RibSpacing = RibSpacing / 2.0
                                beffeff = L1 / 32.0
                                If beffeff > 0.5 Then beffeff = 0.5
                            Else
                                beffeff = L1 / 16.0
                                If beffeff > 1.0 Then beffeff = 1.0
                            End If

                        Else
                            RibSpacing = B_
                            If lNumberOfBaysX = 1 Then
                                RibSpacing = RibSpacing / 2.0
                                beffeff = L1 / 16.0
                            Else
                                beffeff = L1 / 8.0
                            End If
                            If beffeff > beffmax / 2.0 Then beffeff = beffmax / 2.0
                        End If
                    End If


                    ' Neutral axis Ce of the flanges, the rib strip (centre at tb/2 + tf_) and the
                    ' outer slab (centre at tt - m1/2), with each concrete area divided by Ecu.
                    Ce = ((AbL * YbL) + ((RibSpacing * tb / Ecu) * (tb / 2 + tf_)) + (((beffeff - RibSpacing) * m1 / Ecu) * (tt - m1 / 2))) / (AbL + (RibSpacing * tb / Ecu) + ((beffeff - RibSpacing) * m1 / Ecu))

                    ' Composite inertia: the non-composite inertia, plus the flanges' shift to Ce,
                    ' plus each concrete rectangle's own inertia and parallel-axis term.
                    EIstsc = lBays(OneInd(i, j)).SecondaryBeamNonCompositeInertia + AbL * (Ce - YbL) ^ 2 + m1 ^ 3 * (beffeff - RibSpacing) / (12 * Ecu) + m1 * (beffeff - RibSpacing) / Ecu * (tt - m1 / 2 - Ce) ^ 2 + tb ^ 3 * RibSpacing / (12 * Ecu) + tb * RibSpacing / Ecu * (tb / 2 + tf_ - Ce) ^ 2

                    lBays(OneInd(i, j)).EffectiveCompositeSlabWidthSecondaryDirection = beffeff

                    lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = EIstsc ' lower span composite with slab


                End If
                ' Plan area of the bay, used below to share the beam masses with neighbouring
                ' bays.
                lBays(OneInd(i, j)).Area = lColumns(i).Span * lRows(j).Span

            Next j
        Next i

        ' Isv is the slab inertia used in every slab deflection term and in Leaf. It is computed
        ' here only when CalculateDynamicInertia is set; otherwise the DynamicInertia input is
        ' scaled by 1e-8.
        If lSlabDetails.CalculateDynamicInertia Then ' calculate value
            If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then

                hp = lSlabDetails.DeckProfile.hp
                ap = lSlabDetails.DeckProfile.AP
                ST = lSlabDetails.DeckProfile.ST
                WCR = lSlabDetails.DeckProfile.WCR
                WTR = lSlabDetails.DeckProfile.WTR
                yp = lSlabDetails.DeckProfile.yp
                Ixp = lSlabDetails.DeckProfile.Ixp

                ' ks1 scales the concrete within the deck height hp from the deck dimensions ST,
                ' WTR and WCR. m1 still holds hs - hp from the loops above, since every branch
                ' that sets it for a metal deck gives that value.
                ks1 = 1.0 - (ST - WTR + WCR) / (2.0 * ST)
                y = hs - yp
                ' YCTI is the neutral axis from the slab top. It weights the topping m1 at m1/2,
                ' the rib zone ks1*hp at hs - hp/2, and the deck area ap (multiplied by Ecu) at y
                ' = hs - yp.
                YCTI = ((m1 ^ 2 / 2.0) + (ks1 * hp * (hs - hp / 2.0)) + (Ecu * ap * y)) / (m1 + (ks1 * hp) + (Ecu * ap))
                lSlabDetails.Isv = (m1 ^ 3 / (12.0 * Ecu)) + (m1 / Ecu * (YCTI - m1 / 2.0) ^ 2) + (ks1 * hp ^ 3 / (12.0 * Ecu)) + (ks1 * hp / Ecu * (hs - YCTI - hp / 2.0) ^ 2) + (ap * (y - YCTI) ^ 2) + Ixp
            Else
                ' A slab without a metal deck is treated as one solid rectangle: hs^3/12 divided
                ' by Ecu. Example: hs = 0.15 with normal concrete gives about 5.2e-5.
                lSlabDetails.Isv = 1.0 / Ecu * (hs ^ 3 / 12.0) ' No composite slab

            End If
        Else
            lSlabDetails.Isv = lSlabDetails.DynamicInertia * 1.0E-8
        End If

        For i = 0 To lNumberOfBaysX - 1 ' primary direction
            For j = 0 To lNumberOfBaysY - 1 ' secondary direction

                AreaBay = lBays(OneInd(i, j)).Area

                ' Collects the plan areas of the neighbouring bays: A2 for the next row up, A1 for
                ' the row below, ALOne for the next column right and ALTwo for the column left.
                ' Missing neighbours count as 0.
                Select Case lBays(OneInd(i, j)).BayType
                    Case BayTypes.OnlyOne

                        A2 = 0.0
                        A1 = 0.0
                        ALTwo = 0.0
                        ALOne = 0.0

                    Case BayTypes.OneRowLeft

                        A2 = 0.0
                        A1 = 0.0
                        ALTwo = 0.0
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.OneRowInternal

                        A2 = 0.0
                        A1 = 0.0
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.OneRowRight

                        A2 = 0.0
                        A1 = 0.0
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = 0.0

                    Case BayTypes.OneColumnLower

                        A2 = lBays(OneInd(i, j + 1)).Area
                        A1 = 0.0
                        ALTwo = 0.0
                        ALOne = 0.0

                    Case BayTypes.OneColumnInternal

                        A2 = lBays(OneInd(i, j + 1)).Area
                        A1 = lBays(OneInd(i, j - 1)).Area
                        ALTwo = 0.0
                        ALOne = 0.0

                    Case BayTypes.OneColumnUpper

                        A2 = 0.0
                        A1 = lBays(OneInd(i, j - 1)).Area
                        ALTwo = 0.0
                        ALOne = 0.0

                    Case BayTypes.LowerLeft

                        A2 = lBays(OneInd(i, j + 1)).Area
                        A1 = 0.0
                        ALTwo = 0.0
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.LowerInternal

                        A2 = lBays(OneInd(i, j + 1)).Area
                        A1 = 0.0
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.LowerRight

                        A2 = lBays(OneInd(i, j + 1)).Area
                        A1 = 0.0
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = 0.0

                    Case BayTypes.UpperLeft

                        A2 = 0.0
                        A1 = lBays(OneInd(i, j - 1)).Area
                        ALTwo = 0.0
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.UpperInternal

                        A2 = 0.0
                        A1 = lBays(OneInd(i, j - 1)).Area
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.UpperRight

                        A2 = 0.0
                        A1 = lBays(OneInd(i, j - 1)).Area
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = 0.0

                    Case BayTypes.LeftBay

                        A2 = lBays(OneInd(i, j + 1)).Area ' Above area
                        A1 = lBays(OneInd(i, j - 1)).Area ' Below area
                        ALTwo = 0.0
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.Internal

                        A2 = lBays(OneInd(i, j + 1)).Area 'Above area
                        A1 = lBays(OneInd(i, j - 1)).Area 'Below area
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = lBays(OneInd(i + 1, j)).Area

                    Case BayTypes.Right
                        A2 = lBays(OneInd(i, j + 1)).Area 'above
                        A1 = lBays(OneInd(i, j - 1)).Area 'below
                        ALTwo = lBays(OneInd(i - 1, j)).Area
                        ALOne = 0.0

                    Case Else


                        Stop
                End Select

                ' Each beam's mass (area times span times 7850) is shared with the bay on its
                ' other side in proportion to plan area. Equal neighbour areas give this bay half,
                ' and no neighbour gives it all. App and AppPrim take the two column-side beams,
                ' and Ler and LeaPrim the two row-side beams.
                lTotalMass = lColumns(i).A_Total * lColumns(i).Span * 7850.0
                App = lTotalMass * AreaBay / (AreaBay + A2)
                AppPrim = lTotalMass * AreaBay / (AreaBay + A1)
                lTotalMass = lRows(j).A_Total * lRows(j).Span * 7850.0
                Ler = lTotalMass * AreaBay / (AreaBay + ALTwo)
                LeaPrim = lTotalMass * AreaBay / (AreaBay + ALOne)

                ' Intermediate secondary beams lie wholly inside the bay, so each adds its full
                ' mass. NumberOfSecondaryBeams is the beam count here, not the strip count.
                As_ = NumberOfSecondaryBeams * lTotalMass

                AApWeightBeam = App + AppPrim + Ler + LeaPrim + As_

                ' Beam mass per unit plan area, to which the slab and load masses are added below.
                lBays(OneInd(i, j)).DistributedBeamMass = AApWeightBeam / AreaBay

            Next j
        Next i

        If (lSlabDetails.ConcreteType = ConcreteTypes.Normal) Then
            ' Density depends on both the concrete type and the design code.
            ConcreteDensity = CDbl(IIf(DesignCode = DesignCodes.BS, 2350.0, 2450.0))
        Else
            ConcreteDensity = CDbl(IIf(DesignCode = DesignCodes.BS, 1800.0, 1950.0))
        End If

        If lSlabDetails.SlabType = SlabTypes.Composite_Metal Then
            ' Metal deck slab: the deck weight WT divided by 9.81, plus concrete of depth hs less
            ' the deck's VoidArea.
            ASupDeck = lSlabDetails.DeckProfile.WT / 9.81

            ACU = (hs - lSlabDetails.DeckProfile.VoidArea) * ConcreteDensity
            SlabMass = ASupDeck + ACU


        Else
            If lSlabDetails.ConstructionType = ConstructionTypes.Solid Then

                ' Solid slab: full depth times density. Precast: the plank weight times 1000/9.81,
                ' plus the topping above the plank.
                SlabMass = hs * ConcreteDensity
            Else
                ' precast units 
                Dim ASupPlank As Double = lSlabDetails.PlankWeight * 1000.0 / 9.81

                ACU = (hs - lSlabDetails.PlankThickness * 0.001) * ConcreteDensity

                SlabMass = ASupPlank + ACU
            End If
        End If


        ' Stored on SlabDetails so callers can read it; it is the same for every bay.
        lSlabDetails.TotalSlabMass = SlabMass

        ' Loads become mass per area through 1000/9.81. Finishes count in full, but only 10% of
        ' the imposed loads enters the floor mass. Example: imposed loads of 3 + 1 give 4000/9.81
        ' ≈ 408, of which about 41 is added.
        TotalSL = lLoadings.CeilingServicesFinishes * 1000.0 / 9.81
        TotalDL = (lLoadings.ImposedLoadOccupation + lLoadings.ImposedLoadsPartitions) * 1000.0 / 9.81


        For i = 0 To lNumberOfBaysX - 1 ' primary
            For j = 0 To lNumberOfBaysY - 1 ' secondary
                ' Floor mass differs between bays only through the beam mass.
                lBays(OneInd(i, j)).DistributedFloorMass = lBays(OneInd(i, j)).DistributedBeamMass + SlabMass + TotalSL + (0.1 * TotalDL)
            Next j
        Next i

        For i = 0 To lNumberOfBaysX - 1
            For j = 0 To lNumberOfBaysY - 1
                AdjacentRowDiffers = False
                ' Lea reduces the secondary direction deflection for continuity. It stays 1 unless
                ' secondary beams are continuous over supports and a neighbouring row differs in
                ' span or composite inertia.
                Lea = 1.0
                If lBeamsArrangement.SecondaryBeamContinuousOverSupport Then
                    BayLspan = lRows(j).Span
                    BayInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia
                    If lBays(OneInd(i, j)).BayType = BayTypes.Internal Then
                        ' A row with neighbours on both sides differs when either span or either
                        ' composite inertia is unequal. The shorter neighbouring span and that
                        ' row's inertia are then used, and a tie picks the row above.
                        If (Not (lRows(j - 1).Span = lRows(j).Span And lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia And lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            If lRows(j - 1).Span < lRows(j + 1).Span Then
                                AdjacentSpan = lRows(j - 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia
                            Else
                                AdjacentSpan = lRows(j + 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                            End If
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.LeftBay Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span And lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia And lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            If lRows(j - 1).Span < lRows(j + 1).Span Then
                                AdjacentSpan = lRows(j - 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia
                            Else
                                AdjacentSpan = lRows(j + 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                            End If
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.LowerInternal Then
                        ' Bottom rows compare only with the row above, and top rows only with the
                        ' row below.
                        If (Not (lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j + 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.LowerLeft Then
                        If (Not (lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j + 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.LowerRight Then
                        If (Not (lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j + 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.OneColumnInternal Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span And lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia And lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            If lRows(j - 1).Span < lRows(j + 1).Span Then
                                AdjacentSpan = lRows(j - 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia
                            Else
                                AdjacentSpan = lRows(j + 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                            End If
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.OneColumnLower Then
                        If (Not (lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j + 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.OneColumnUpper Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j - 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia
                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.OneRowInternal Then
                        ' Single-row grids have no neighbouring rows, so AdjacentRowDiffers stays
                        ' False and Lea stays 1.
                        AdjacentSpan = 0.0
                        supportingBeamCompositeInertia = 0.0
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.OneRowLeft Then
                        AdjacentSpan = 0.0
                        supportingBeamCompositeInertia = 0.0
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.OneRowRight Then
                        AdjacentSpan = 0.0
                        supportingBeamCompositeInertia = 0
                    ElseIf (lBays(OneInd(i, j)).BayType = BayTypes.OnlyOne) Then
                        AdjacentSpan = 0.0
                        supportingBeamCompositeInertia = 0
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.Right Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span And lRows(j).Span = lRows(j + 1).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia And lBays(OneInd(i, j)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            If lRows(j - 1).Span < lRows(j + 1).Span Then
                                AdjacentSpan = lRows(j - 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia
                            Else
                                AdjacentSpan = lRows(j + 1).Span
                                supportingBeamCompositeInertia = lBays(OneInd(i, j + 1)).SecondaryBeamCompositeInertia
                            End If
                        End If

                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.UpperInternal Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j - 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia

                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.UpperLeft Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j - 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia

                        End If
                    ElseIf lBays(OneInd(i, j)).BayType = BayTypes.UpperRight Then
                        If (Not (lRows(j - 1).Span = lRows(j).Span)) Then
                            AdjacentRowDiffers = True
                        ElseIf (Not (lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia)) Then
                            AdjacentRowDiffers = True
                        End If
                        If AdjacentRowDiffers Then
                            AdjacentSpan = lRows(j - 1).Span
                            supportingBeamCompositeInertia = lBays(OneInd(i, j - 1)).SecondaryBeamCompositeInertia

                        End If
                    End If
                    If AdjacentRowDiffers Then ' supporting Beam
                        If lBays(OneInd(i, j)).NAdjacentBays = 1 Then
                            ' With r =
                            ' BayInertia*AdjacentSpan/(supportingBeamCompositeInertia*BayLspan),
                            ' one neighbour gives (0.4 + r(1 + 0.6(AdjacentSpan/BayLspan)^2))/(1 +
                            ' r), capped at 1. Example: equal inertias with spans 6 and 8 give r =
                            ' 0.75 and Lea ≈ 1.403/1.75 ≈ 0.80.
                            Lea = (0.4 + BayInertia * AdjacentSpan / (supportingBeamCompositeInertia * BayLspan) * (1.0 + 0.6 * AdjacentSpan ^ 2 / BayLspan ^ 2)) / (1.0 + BayInertia * AdjacentSpan / (supportingBeamCompositeInertia * BayLspan))
                            If Lea > 1.0 Then Lea = 1.0
                        ElseIf lBays(OneInd(i, j)).NAdjacentBays = 2 Then
                            ' Two neighbours use (0.6 + 2r(1 + 1.2(AdjacentSpan/BayLspan)^2))/(3 +
                            ' 2r), also capped at 1.
                            Lea = (0.6 + 2 * (BayInertia * AdjacentSpan / (supportingBeamCompositeInertia * BayLspan)) * (1.0 + 1.2 * AdjacentSpan ^ 2 / BayLspan ^ 2)) / (3.0 + 2.0 * BayInertia * AdjacentSpan / (supportingBeamCompositeInertia * BayLspan))
                            If Lea > 1.0 Then Lea = 1.0

                        End If
                    End If
                End If
                ' Steel modulus by design code. Bb is the beam spacing, and BoneSB and BoneSP are
                ' the load widths on the secondary and primary beams.
                E = CDbl(IIf(DesignCode = DesignCodes.BS, 205000000000.0, 210000000000.0))
                Bb = lBays(OneInd(i, j)).b
                BoneSB = lBays(OneInd(i, j)).b_Load_Sec
                BoneSP = lBays(OneInd(i, j)).b_Load_Prim

                ' FENVAVIA always uses the composite secondary and non-composite primary inertia. Cell
                ' beams take both composite or both non-composite according to the Composite
                ' setting.
                If lBeamsArrangement.BeamType = BeamTypes.FENVAVIA Then
                    BoneS = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia

                    BoneP = lBays(OneInd(i, j)).PrimaryBeamNonCompositeInertia

                Else 'Cell Beam
                    If lBeamsArrangement.Composite Then
                        BoneS = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia

                        BoneP = lBays(OneInd(i, j)).PrimaryBeamCompositeInertia

                    Else
                        'Non composite
                        BoneS = lBays(OneInd(i, j)).SecondaryBeamNonCompositeInertia

                        BoneP = lBays(OneInd(i, j)).PrimaryBeamNonCompositeInertia

                    End If
                End If

                Iss = lSlabDetails.Isv

                L2 = lBays(OneInd(i, j)).L_sec

                ' Secondary direction deflection when the row's deflection is given: that value
                ' plus the slab's deflection over span Bb, m*9.81/(384E)*Bb^4/Isv, all times Lea.
                DeflCF = Lea * (lRows(j).Deflection + lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (Bb ^ 4 / Iss))


                ' Primary direction deflection from given inputs: the column's deflection, one
                ' fifth of the row's deflection, and the slab term. When only the row is
                ' calculated, the secondary beam term BoneSB*L2^4/BoneS replaces the row value.
                If lColumns(i).CalculateDeflection = False And lRows(j).CalculateDeflection = False Then

                    DeflCP = lColumns(i).Deflection + lRows(j).Deflection / 5.0 + lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (Bb ^ 4 / Iss)
                End If

                If lColumns(i).CalculateDeflection = False And lRows(j).CalculateDeflection = True Then


                    DeflCP = lColumns(i).Deflection + lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (BoneSB * L2 ^ 4 / BoneS + Bb ^ 4 / Iss)

                End If
                ' A calculated row replaces DeflCF with m*9.81/(384E) times (5*BoneSB*L2^4/BoneS
                ' plus the slab term), all times Lea.
                If lRows(j).CalculateDeflection = True Then
                    DeflCF = Lea * lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (5.0 * BoneSB * L2 ^ 4 / BoneS + Bb ^ 4 / Iss)

                End If
                lBays(OneInd(i, j)).SecondaryBeamNaturalFrequency = 0.0
                lBays(OneInd(i, j)).PrimaryBeamNaturalFrequency = 0.0
                ' Frequency is 18 divided by the square root of the deflection times 1000.
                ' Example: DeflCF = 0.009 gives 18/3 = 6 Hz.
                lBays(OneInd(i, j)).SecondaryBeamNaturalFrequency = 18.0 / Math.Sqrt(DeflCF * 1000.0)

                ' Without secondary beams, the bay's frequency is the secondary direction value
                ' alone and the primary frequency stays 0.
                If NumberOfSecondaryBeams > 0.0 Then

                    If (lColumns(i).CalculateDeflection = True And lRows(j).CalculateDeflection = True) Then
                        If NumberOfSecondaryBeams = 1.0 Then
                            ' When both column and row are calculated, the primary beam term gets
                            ' factor 64 for one secondary beam and 368 for two, with the secondary
                            ' beam and slab terms added.
                            DeflCP = lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (64.0 * Bb ^ 4 * BoneSP / BoneP + BoneSB * L2 ^ 4 / BoneS + Bb ^ 4 / Iss)
                        Else
                            DeflCP = lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (368.0 * Bb ^ 4 * BoneSP / BoneP + BoneSB * L2 ^ 4 / BoneS + Bb ^ 4 / Iss)
                        End If
                    End If

                    If (lColumns(i).CalculateDeflection = True And lRows(j).CalculateDeflection = False) Then
                        If NumberOfSecondaryBeams = 1.0 Then
                            DeflCP = lRows(j).Deflection / 5.0 + lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (64.0 * Bb ^ 4 * BoneSP / BoneP + Bb ^ 4 / Iss)
                        Else
                            DeflCP = lRows(j).Deflection / 5.0 + lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (368.0 * Bb ^ 4 * BoneSP / BoneP + Bb ^ 4 / Iss)
                        End If
                    End If


                    ' The fundamental frequency taken below is the lower of the two directions.
                    lBays(OneInd(i, j)).PrimaryBeamNaturalFrequency = 18.0 / Math.Sqrt(DeflCP * 1000.0)

                    ' net frequency = min of primary and secondary

                    lBays(OneInd(i, j)).FundamentalFrequency = Math.Min(lBays(OneInd(i, j)).PrimaryBeamNaturalFrequency, lBays(OneInd(i, j)).SecondaryBeamNaturalFrequency)
                Else
                    lBays(OneInd(i, j)).FundamentalFrequency = lBays(OneInd(i, j)).SecondaryBeamNaturalFrequency
                End If

                lBays(OneInd(i, j)).DeflectionSecondaryDirection = DeflCF
                lBays(OneInd(i, j)).DeflectionPrimaryDirection = DeflCP

                ' Below 3 Hz Analyse throws, leaving AnalyseDoneFlag False and later bays not
                ' updated. The next result read runs Analyse again and throws again until the
                ' inputs change.
                If lBays(OneInd(i, j)).FundamentalFrequency < 3.0 Then
                    Throw New SystemException("The fundamental frequency: " & CStr(Math.Round(lBays(OneInd(i, j)).FundamentalFrequency, 3)) & " Hz of bay(" & CStr(i) & "," & CStr(j) & ") is less than the minimum permissible value (3 Hz)." & vbCrLf & "Please revise the structural arrangement.")

                End If

                Wb = lBays(OneInd(i, j)).DistributedFloorMass

                If (Not lRows(j).CalculateDeflection) Then

                    ' When the row deflection is given, K is the calculated secondary beam
                    ' deflection divided by it, and the inertia used for Leap is scaled by K.
                    ' Example: a calculated value half the given one halves BoneS.
                    K = Lea * lBays(OneInd(i, j)).DistributedFloorMass * 9.81 / (384.0 * E) * (5.0 * BoneSB * L2 ^ 4 / BoneS) / lRows(j).Deflection
                    lBays(OneInd(i, j)).DeflectionRatio = K

                    If lBeamsArrangement.BeamType = BeamTypes.FENVAVIA Then
                        BoneS = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia * K
                    Else ' cell Beam
                        If lBeamsArrangement.Composite Then
                            BoneS = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia * K
                        Else
                            BoneS = lBays(OneInd(i, j)).SecondaryBeamNonCompositeInertia * K
                        End If
                    End If
                Else
                    If lBeamsArrangement.BeamType = BeamTypes.FENVAVIA Then
                        BoneS = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia
                    Else
                        If lBeamsArrangement.Composite Then
                            BoneS = lBays(OneInd(i, j)).SecondaryBeamCompositeInertia
                        Else
                            BoneS = lBays(OneInd(i, j)).SecondaryBeamNonCompositeInertia
                        End If
                    End If
                End If

                PrimarySpan = lBays(OneInd(i, j)).L_prim

                N1 = lBays(OneInd(i, j)).FundamentalFrequency
                L3 = lBays(OneInd(i, j)).L_sec
                na = lNumberOfBaysY

                ' Bay counts entering the effective-dimension factors are capped at 4. Example:
                ' six rows give nay = 4.
                If na > 4.0 Then
                    nay = 4.0
                Else
                    nay = na
                End If

                nb = lNumberOfBaysX
                If nb > 4.0 Then
                    nbx = 4.0
                Else
                    nbx = nb

                End If

                PrimarySpan = lBays(OneInd(i, j)).L_prim

                If lBeamsArrangement.BeamType = BeamTypes.FENVAVIA Then ' FENVAVIA
                    ' Effective floor length along the secondary beams, as
                    ' 1.09·(E·I/(m·span·f²))^¼. FENVAVIA divides by the primary span. The cellular
                    ' branch divides by b and multiplies by 1.1^(nay-1), for example 1.21 for
                    ' three rows.
                    Leap = 1.09 * Math.Pow(E * BoneS / (Wb * PrimarySpan * N1 ^ 2), 0.25)
                    ' FENVAVIA caps Leap at nay rows of L3 straight away; the same cap is applied
                    ' again below for both beam types.
                    If Leap > nay * L3 Then Leap = nay * L3
                    ' The effective floor width uses the slab inertia Isv with a fixed factor of
                    ' 2.25, independent of the bay count.
                    Leaf = 2.25 * Math.Pow(E * Iss / (Wb * N1 ^ 2), 0.25)
                Else ' Cellular
                    BayWidth = lBays(OneInd(i, j)).b
                    ' Cellular beams divide by the beam spacing b instead of the primary span.
                    Leap = 1.09 * Math.Pow(1.1, nay - 1.0) * Math.Pow(E * BoneS / (Wb * BayWidth * N1 ^ 2), 0.25)

                    ' Ksup is 0.5 below 5 Hz and 0.71 from 6 Hz, with a straight line between. The
                    ' line gives 0.5 at 5 Hz and 0.71 at 6 Hz, so the values join without a step.
                    ' Example: 5.5 Hz gives 0.605.
                    If N1 < 5.0 Then
                        Ksup = 0.5
                    ElseIf N1 < 6.0 Then
                        Ksup = 0.21 * N1 - 0.55
                    Else
                        Ksup = 0.71
                    End If

                    ' Widened by a factor of 1.15 per extra column. Example: 1.15^3 ≈ 1.52 for
                    ' four or more columns.
                    Leaf = Ksup * Math.Pow(1.15, nbx - 1.0) * Math.Pow(E * Iss / (Wb * N1 ^ 2), 0.25)

                End If


                ' Neither effective dimension may exceed the counted bays' extent or the whole
                ' floor. TotalRowSpans holds the sum of all row spans and caps Leap; TotalSpans holds
                ' the sum of all column spans and caps Leaf.
                If Leap > nay * L3 Then
                    Leap = nay * L3
                End If
                If Leaf > nbx * PrimarySpan Then
                    Leaf = nbx * PrimarySpan
                End If

                If Leap > TotalRowSpans Then
                    Leap = TotalRowSpans
                End If

                If Leaf > TotalSpans Then
                    Leaf = TotalSpans
                End If


                ' Modal mass is the floor mass per area times the effective area. Example: 400 * 8
                ' * 6 = 19200.
                lBays(OneInd(i, j)).ModalMass = Wb * Leap * Leaf

                lBays(OneInd(i, j)).EffectiveFloorLength = Leap

                lBays(OneInd(i, j)).EffectiveFloorWidth = Leaf

                Mv = lBays(OneInd(i, j)).ModalMass

                ' Axis is compared as text, so any value other than Z takes the last branch.
                If lDesignCriteria.Axis = "Z" Then
                    ' A description containing Critical in any letter case selects the first
                    ' curve; InStr returns 0 when the word is absent.
                    If InStr(lDesignCriteria.WeightingRatioDescription, "Critical", CompareMethod.Text) > 0 Then
                        If lBays(OneInd(i, j)).FundamentalFrequency > 1.0 And lBays(OneInd(i, j)).FundamentalFrequency < 4.0 Then
                            ' Between 1 and 4 Hz the ratio is 0.5*sqrt(f), it is 1 up to 8 Hz, and
                            ' 8/f above. Since frequencies below 3 Hz have already thrown, this
                            ' branch covers 3 to 4 Hz, where 3 Hz gives about 0.87. Example: 10 Hz
                            ' gives 0.8.
                            WeightingRatio = 0.5 * Math.Sqrt(lBays(OneInd(i, j)).FundamentalFrequency)
                        Else

                            If (lBays(OneInd(i, j)).FundamentalFrequency <= 8) Then
                                WeightingRatio = 1.0
                            Else
                                WeightingRatio = 8.0 / lBays(OneInd(i, j)).FundamentalFrequency

                            End If
                        End If
                    Else
                        ' Other areas: 0.4 between 1 and 2 Hz, f/5 below 5 Hz, 1 up to 16 Hz, and
                        ' 16/f above. Example: 4 Hz gives 0.8, and 20 Hz also gives 0.8.
                        If lBays(OneInd(i, j)).FundamentalFrequency > 1.0 And lBays(OneInd(i, j)).FundamentalFrequency < 2.0 Then
                            WeightingRatio = 0.4
                        Else


                            If lBays(OneInd(i, j)).FundamentalFrequency < 5.0 Then
                                WeightingRatio = lBays(OneInd(i, j)).FundamentalFrequency / 5.0
                            Else

                                If lBays(OneInd(i, j)).FundamentalFrequency <= 16.0 Then
                                    WeightingRatio = 1.0
                                Else
                                    WeightingRatio = 16.0 / lBays(OneInd(i, j)).FundamentalFrequency

                                End If
                            End If
                        End If
                    End If
                Else
                    ' The other axis gives 1 between 1 and 2 Hz and 2/f otherwise. Example: 4 Hz
                    ' gives 0.5.
                    If 1.0 < lBays(OneInd(i, j)).FundamentalFrequency And lBays(OneInd(i, j)).FundamentalFrequency < 2.0 Then
                        WeightingRatio = 1.0
                    Else
                        WeightingRatio = 2.0 / lBays(OneInd(i, j)).FundamentalFrequency

                    End If
                End If
                lBays(OneInd(i, j)).WeightingRatio = WeightingRatio
                Psi = lDesignCriteria.DampingRatio

                If lBays(OneInd(i, j)).FundamentalFrequency < 10.0 Then
                    ' Below 10 Hz: 0.1 times the walker weight times the weighting ratio, divided
                    ' by 2*sqrt(2)*Mv*damping, with Psi given in percent. Example: W = 1, Mv =
                    ' 20000 and Psi = 3 give 74.6/1697 ≈ 0.044.
                    ResponseAcceleration = 0.1 * WalkerWeight * WeightingRatio / (2 * Math.Sqrt(2) * Mv * (Psi / 100))
                ElseIf lBays(OneInd(i, j)).FundamentalFrequency > 10.0 Then
                    ' Above 10 Hz, the fixed constants shown scale W/(Mv*f^0.3), so damping does
                    ' not enter.
                    ResponseAcceleration = 1162.3892818282234 * WalkerWeight * WeightingRatio / (Mv * lBays(OneInd(i, j)).FundamentalFrequency ^ 0.3 * 700 * Math.Sqrt(2))
                End If

                ' The response factor is the acceleration divided by 0.005; the example above
                ' gives about 8.8.
                ResponseFactor = ResponseAcceleration / 0.005
                lBays(OneInd(i, j)).ResponseAcceleration = ResponseAcceleration
                lBays(OneInd(i, j)).ResponseFactor = ResponseFactor
                ' The first bay seeds the maximum. Later bays replace it only when strictly
                ' larger, so ties keep the earliest bay in loop order (x outer, y inner).
                If i = 0 And j = 0 Then
                    lFVSCriticalBayIndexX = 0
                    lFVSCriticalBayIndexY = 0
                    MaxResponseFactor = ResponseFactor
                Else
                    If ResponseFactor > MaxResponseFactor Then
                        lFVSCriticalBayIndexX = i
                        lFVSCriticalBayIndexY = j
                        MaxResponseFactor = ResponseFactor
                    End If
                End If

            Next j
        Next i
        ' The critical results are copied from that bay, and the flag is set last, so an exception
        ' earlier in Analyse leaves it False.
        lFVSResponseAccelaration = lBays(OneInd(lFVSCriticalBayIndexX, lFVSCriticalBayIndexY)).ResponseAcceleration
        lFVSResponseFactor = lBays(OneInd(lFVSCriticalBayIndexX, lFVSCriticalBayIndexY)).ResponseFactor
        lFVSCriticalFundamentalFrequency = lBays(OneInd(lFVSCriticalBayIndexX, lFVSCriticalBayIndexY)).FundamentalFrequency
        lFVSCriticalModalMass = lBays(OneInd(lFVSCriticalBayIndexX, lFVSCriticalBayIndexY)).ModalMass
        lFVSWeightingRatio = lBays(OneInd(lFVSCriticalBayIndexX, lFVSCriticalBayIndexY)).WeightingRatio
        AnalyseDoneFlag = True


    End Sub

    ''' <summary>
    ''' Single funnel for every input change: it marks the results out of date before notifying, so
    ''' a handler that reads results triggers a fresh Analyse.
    ''' </summary>
    Private Sub InputValueChanged(PropertyName As String, FromValue As String, ToValue As String)
        AnalyseDoneFlag = False
        RaiseEvent InputValueUpdated(PropertyName, FromValue, ToValue)
    End Sub

    ''' <summary>
    ''' gets the index value of row and column
    ''' </summary>
    ''' <param name="IndexX"> index direction in x</param>
    ''' <param name="IndexY">index direction in y</param>
    ''' <returns>returns index of one direction</returns>
    ''' <remarks></remarks>

    Private Function OneInd(IndexX As Long, IndexY As Long) As Long
        ' Row-major index. Example: nX = 4 and bay (2, 1) give 1*4 + 2 = 6. Distinct bays map to
        ' distinct slots only while IndexX < nX, and the grid uses slots 0 to nX*nY-1.
        OneInd = IndexY * lNumberOfBaysX + IndexX
    End Function

    ''' <summary>
    ''' Resets the numbers of bays in x and in y direction 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetBays()
        Dim i As Long
        ' Old bays are released and their results lost, which is why the flag is cleared below.
        If Not lBays Is Nothing Then
            For i = 0 To lBays.GetLength(0) - 1
                lBays(i) = Nothing
            Next
        End If
        ' ReDim gives nX*nY+1 slots and all are filled, one more than OneInd reaches.
        ReDim lBays(lNumberOfBaysX * lNumberOfBaysY)
        For i = 0 To lBays.GetLength(0) - 1
            lBays(i) = New Bay()
        Next
        AnalyseDoneFlag = False

    End Sub

    ''' <summary>
    ''' Forwards the value update of the column
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="FromValue"></param>
    ''' <param name="ToValue"></param>
    ''' <remarks></remarks>
    Private Sub ColumnInputValueUpdated(PropertyName As String, FromValue As String, ToValue As String)
        ' Adds the last fetched column index to the name. Example: ColumnSpan becomes Column 2
        ' Span. Replace acts on every occurrence of Column in the name.
        InputValueChanged(Replace(PropertyName, "Column", "Column " & CStr(lastcolumnindex) & " "), FromValue, ToValue)
    End Sub

    ''' <summary>
    '''  Forwards the value update of the row
    ''' </summary>
    ''' <param name="PropertyName"></param>
    ''' <param name="FromValue"></param>
    ''' <param name="ToValue"></param>
    ''' <remarks></remarks>
    Private Sub RowInputValueUpdated(PropertyName As String, FromValue As String, ToValue As String)
        InputValueChanged(Replace(PropertyName, "Row", "Row " & CStr(lastrowindex) & " "), FromValue, ToValue)
    End Sub

    ''' <summary>
    ''' Changes from the single input groups are forwarded with their names unchanged, since no
    ''' index applies.
    ''' </summary>
    Private Sub lBeamsArrangement_InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String) Handles lBeamsArrangement.InputPropertyValueChanged
        InputValueChanged(PropertyName, FromValue, ToValue)
    End Sub

    Private Sub lDesignCriteria_InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String) Handles lDesignCriteria.InputPropertyValueChanged
        InputValueChanged(PropertyName, FromValue, ToValue)
    End Sub

    Private Sub lLoadings_InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String) Handles lLoadings.InputPropertyValueChanged
        InputValueChanged(PropertyName, FromValue, ToValue)
    End Sub

    Private Sub lSlabDetails_InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String) Handles lSlabDetails.InputPropertyValueChanged
        InputValueChanged(PropertyName, FromValue, ToValue)
    End Sub

End Class
