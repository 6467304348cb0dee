' Stores the calculated results for one bay of a floor: frequencies, modal mass, response values,
' inertias, effective widths, deflections, masses and dimensions. Each public getter raises
' OutputValueRequested before it returns its stored field. The setters are Friend, so only code in
' the same assembly can write these values. Apart from BayType, no setter checks or transforms its
' input. Each value is kept as given until it is next assigned.
Imports Microsoft.VisualBasic.CompilerServices

''' <summary>
''' Represent a single bay.
''' </summary>
Public Class Bay
    'Buffer
    Private lFundamentalFrequency As Double
    Private lModalMass As Double
    Private lResponseAcceleration As Double
    Private lResponseFactor As Double
    Private lb As Double
    Private lb_eff_max_prim As Double
    Private lb_eff_max_sec As Double
    Private lL_sec As Double
    Private lL_prim As Double
    ''' <summary>
    ''' Starts at 1 rather than 0, so NAdjacentBays reads 1 until a value is assigned.
    ''' </summary>
    Private lNAdjacentBays As Long = 1
    Private lPrimaryBeamCompositeInertia As Double
    Private lSecondaryBeamCompositeInertia As Double
    Private lPrimaryBeamNonCompositeInertia As Double
    Private lSecondaryBeamNonCompositeInertia As Double
    ''' <summary>
    ''' Starts as Undefined, which is also the value the BayType setter falls back to for
    ''' out-of-range input.
    ''' </summary>
    Private lBayType As FVSMain.BayTypes = FVSMain.BayTypes.Undefined

    Private lDistributedBeamMass As Double
    Private lDistributedFloorMass As Double
    Private lArea As Double

    ''' <summary>
    ''' Raised synchronously at the start of every getter, before the field is read. Any value a
    ''' handler assigns through a Friend setter is therefore the value that getter then returns. A
    ''' handler that itself reads one of these properties raises the event again and re-enters
    ''' itself.
    ''' </summary>
    Public Event OutputValueRequested()

    ''' <summary>
    ''' Every property below has the same shape: a public getter that raises OutputValueRequested,
    ''' then returns its backing field, and a Friend setter that stores the value unchanged.
    ''' </summary>
    Public Property WeightingRatio() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lWeightingRatio
        End Get
        Friend Set(ByVal Value As Double)
            lWeightingRatio = Value
        End Set
    End Property

    Public Property PrimaryBeamNaturalFrequency() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lPrimaryBeamNaturalFrequency
        End Get
        Friend Set(ByVal Value As Double)
            lPrimaryBeamNaturalFrequency = Value
        End Set
    End Property

    Public Property SecondaryBeamNaturalFrequency() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lSecondaryBeamNaturalFrequency
        End Get
        Friend Set(ByVal Value As Double)
            lSecondaryBeamNaturalFrequency = Value
        End Set
    End Property

    Public Property EffectiveCompositeSlabWidthSecondaryDirection() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lEffectiveCompositeSlabWidthSecondaryDirection
        End Get
        Friend Set(ByVal Value As Double)
            lEffectiveCompositeSlabWidthSecondaryDirection = Value
        End Set
    End Property

    Public Property EffectiveCompositeSlabWidthPrimaryDirection() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lEffectiveCompositeSlabWidthPrimaryDirection
        End Get
        Friend Set(ByVal Value As Double)
            lEffectiveCompositeSlabWidthPrimaryDirection = Value
        End Set
    End Property

    Public Property DeflectionSecondaryDirection() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lDeflectionSecondaryDirection
        End Get
        Friend Set(ByVal Value As Double)
            lDeflectionSecondaryDirection = Value
        End Set
    End Property

    Public Property DeflectionPrimaryDirection() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lDeflectionPrimaryDirection
        End Get
        Friend Set(ByVal Value As Double)
            lDeflectionPrimaryDirection = Value
        End Set
    End Property


    Public Property FundamentalFrequency() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lFundamentalFrequency
        End Get
        Friend Set(ByVal Value As Double)
            lFundamentalFrequency = Value
        End Set
    End Property

    Public Property ModalMass() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lModalMass
        End Get
        Friend Set(ByVal Value As Double)
            lModalMass = Value
        End Set
    End Property

    Public Property ResponseAcceleration() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lResponseAcceleration
        End Get
        Friend Set(ByVal Value As Double)
            lResponseAcceleration = Value
        End Set
    End Property

    Public Property ResponseFactor() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lResponseFactor
        End Get
        Friend Set(ByVal Value As Double)
            lResponseFactor = Value
        End Set
    End Property

    Public Property b() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lb
        End Get
        Friend Set(ByVal Value As Double)
            lb = Value
        End Set
    End Property

    Public Property b_eff_max_prim() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lb_eff_max_prim
        End Get
        Friend Set(ByVal Value As Double)
            lb_eff_max_prim = Value
        End Set
    End Property

    Public Property b_eff_max_sec() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lb_eff_max_sec
        End Get
        Friend Set(ByVal Value As Double)
            lb_eff_max_sec = Value
        End Set
    End Property

    Public Property L_sec() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lL_sec
        End Get
        Friend Set(ByVal Value As Double)
            lL_sec = Value
        End Set
    End Property

    Public Property L_prim() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lL_prim
        End Get
        Friend Set(ByVal Value As Double)
            lL_prim = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared as Long, unlike the Double properties around it, so only whole counts can be
    ''' stored.
    ''' </summary>
    Public Property NAdjacentBays() As Long
        Get
            RaiseEvent OutputValueRequested()
            Return lNAdjacentBays
        End Get
        Friend Set(ByVal Value As Long)
            lNAdjacentBays = Value
        End Set
    End Property

    Public Property PrimaryBeamCompositeInertia() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lPrimaryBeamCompositeInertia
        End Get
        Friend Set(ByVal Value As Double)
            lPrimaryBeamCompositeInertia = Value
        End Set
    End Property

    Public Property SecondaryBeamCompositeInertia() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lSecondaryBeamCompositeInertia
        End Get
        Friend Set(ByVal Value As Double)
            lSecondaryBeamCompositeInertia = Value
        End Set
    End Property

    Public Property PrimaryBeamNonCompositeInertia() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lPrimaryBeamNonCompositeInertia
        End Get
        Friend Set(ByVal Value As Double)
            lPrimaryBeamNonCompositeInertia = Value
        End Set
    End Property

    Public Property SecondaryBeamNonCompositeInertia() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lSecondaryBeamNonCompositeInertia
        End Get
        Friend Set(ByVal Value As Double)
            lSecondaryBeamNonCompositeInertia = Value
        End Set
    End Property

    Public Property BayType() As FVSMain.BayTypes
        Get
            RaiseEvent OutputValueRequested()
            Return lBayType
        End Get
        Friend Set(ByVal Value As FVSMain.BayTypes)
            ' The check is numeric only, from 0 to 16 inclusive. For example, 16 is stored as
            ' given, while 17 or -1 becomes Undefined instead of raising an error. A value inside
            ' that range is stored even if the enum defines no member for it.
            If Value < 0 Or Value > 16 Then
                Value = FVSMain.BayTypes.Undefined
            End If
            lBayType = Value
        End Set
    End Property

    Public Property DistributedBeamMass() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lDistributedBeamMass
        End Get
        Friend Set(ByVal Value As Double)
            lDistributedBeamMass = Value
        End Set
    End Property

    Public Property Area() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lArea
        End Get
        Friend Set(ByVal Value As Double)
            lArea = Value
        End Set
    End Property

    Public Property DistributedFloorMass() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lDistributedFloorMass
        End Get
        Friend Set(ByVal Value As Double)
            lDistributedFloorMass = Value
        End Set
    End Property

    Public Property EffectiveFloorLength() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lEffectiveFloorLength
        End Get
        Friend Set(ByVal Value As Double)
            lEffectiveFloorLength = Value
        End Set
    End Property

    Public Property EffectiveFloorWidth() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lEffectiveFloorWidth
        End Get
        Friend Set(ByVal Value As Double)
            lEffectiveFloorWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' These backing fields are declared after the properties that use them. VB allows class
    ''' members in any order, so the placement has no effect.
    ''' </summary>
    Private lEffectiveFloorLength As Double
    Private lEffectiveFloorWidth As Double
    Private lEffectiveCompositeSlabWidthSecondaryDirection As Double
    Private lEffectiveCompositeSlabWidthPrimaryDirection As Double
    Private lDeflectionSecondaryDirection As Double
    Private lDeflectionPrimaryDirection As Double
    Private lSecondaryBeamNaturalFrequency As Double
    Private lPrimaryBeamNaturalFrequency As Double

    Public Property b_Load_Sec() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lb_Load_Sec
        End Get
        Friend Set(ByVal Value As Double)
            lb_Load_Sec = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for b_Load_Sec, read and written only through that property.
    ''' </summary>
    Private lb_Load_Sec As Double
    Public Property b_Load_Prim() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lb_Load_Prim
        End Get
        Friend Set(ByVal Value As Double)
            lb_Load_Prim = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for b_Load_Prim.
    ''' </summary>
    Private lb_Load_Prim As Double

    Public Property DeflectionRatio() As Double
        Get
            RaiseEvent OutputValueRequested()
            Return lDeflectionRatio
        End Get
        Friend Set(ByVal Value As Double)
            lDeflectionRatio = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for DeflectionRatio.
    ''' </summary>
    Private lDeflectionRatio As Double

    ''' <summary>
    ''' Backing field for WeightingRatio, which is declared near the top of the class.
    ''' </summary>
    Private lWeightingRatio As Double
End Class
