' Holds the slab inputs and reports each user-visible change through InputPropertyValueChanged, as
' a label plus old and new values as text. The enum setters accept two members each and throw
' ArgumentOutOfRangeException for anything else; the numeric and Boolean setters accept any value.
' Every setter does nothing unless the value differs, so reassigning a value raises no event.
' Changes inside the owned deck profile are re-raised through the same event, so a single handler
' sees both. Isv and TotalSlabMass are stored quietly, without an event.
Option Explicit On

Public Class SlabDetails
    Private lSlabType As FVSMain.SlabTypes
    Private lConcreteType As FVSMain.ConcreteTypes
    Private lConstructionType As FVSMain.ConstructionTypes
    ''' <summary>
    ''' Declared WithEvents so the handler at the end can forward the profile's change
    ''' notifications.
    ''' </summary>
    Private WithEvents lprofile As Profile
    Private lSlabDepth As Double
    Private lCalculateDynamicInertia As Boolean
    Private lDynamicInertia As Double
    Private lPlankThickness As Double
    Private lPlankWeight As Double
    Private lTotalSlabMass As Double
    Private lIsv As Double

    ''' <summary>
    ''' Listeners receive a readable property label and the old and new values already converted to
    ''' text.
    ''' </summary>
    Public Event InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)

    Public ReadOnly Property DeckProfile As Profile
        Get
            Return lprofile
        End Get
    End Property

    Public Property SlabType() As FVSMain.SlabTypes
        Get
            SlabType = lSlabType
        End Get
        Set(ByVal Value As FVSMain.SlabTypes)
            ' Only these two members are accepted; any other value, including an undefined integer
            ' cast to the enum, reaches the throw.
            If Value = FVSMain.SlabTypes.Composite_Metal Or Value = FVSMain.SlabTypes.Concrete Then
                If lSlabType <> Value Then
                    ' The old value is captured before the overwrite so the event can report both,
                    ' by name via Enum.GetName.
                    Dim FromValue As FVSMain.SlabTypes = lSlabType
                    lSlabType = Value
                    RaiseEvent InputPropertyValueChanged("Slab type", System.Enum.GetName(GetType(FVSMain.SlabTypes), FromValue), System.Enum.GetName(GetType(FVSMain.SlabTypes), Value))
                End If
            Else
                ' On a throw the stored value is left unchanged and no event fires.
                Throw New ArgumentOutOfRangeException("Class SlabDetails: Property Let SlabType", "Value: " & Value & " is out of range (0-Composite Metal, 1-Concrete)")
            End If
        End Set
    End Property
    Public Property ConstructionType() As FVSMain.ConstructionTypes
        Get
            ConstructionType = lConstructionType
        End Get
        Set(ByVal Value As FVSMain.ConstructionTypes)
            If Value = FVSMain.ConstructionTypes.PrecastComposite Or Value = FVSMain.ConstructionTypes.Solid Then
                ' Same pattern as SlabType: validate, compare, capture the old value, then raise.
                If lConstructionType <> Value Then
                    Dim FromValue As FVSMain.ConstructionTypes = lConstructionType
                    lConstructionType = Value
                    RaiseEvent InputPropertyValueChanged("Slab construction type", System.Enum.GetName(GetType(FVSMain.ConstructionTypes), FromValue), System.Enum.GetName(GetType(FVSMain.ConstructionTypes), Value))
                End If
            Else
                Throw New ArgumentOutOfRangeException("Class SlabDetails: Property Let ConstructionType", "Value: " & Value & " is out of range (0-Solid, 1-Precast Composite)")
            End If
        End Set
    End Property
    Public Property ConcreteType() As FVSMain.ConcreteTypes
        Get
            ConcreteType = lConcreteType
        End Get
        Set(ByVal Value As FVSMain.ConcreteTypes)
            If Value = FVSMain.ConcreteTypes.Lightweight Or Value = FVSMain.ConcreteTypes.Normal Then
                ' Same pattern again; the field changes only when the new value differs.
                If lConcreteType <> Value Then
                    Dim FromValue As FVSMain.ConcreteTypes = lConcreteType
                    lConcreteType = Value
                    RaiseEvent InputPropertyValueChanged("Slab concrete type", System.Enum.GetName(GetType(FVSMain.ConcreteTypes), FromValue), System.Enum.GetName(GetType(FVSMain.ConcreteTypes), Value))
                End If
            Else
                Throw New ArgumentOutOfRangeException("Class ConcreteDetails: Property Let ConcreteType", "Value: " & Value & " is out of range (0-Normal, 1-Light Weight)")
            End If
        End Set

    End Property
    Public Property SlabDepth() As Double 'in mm
        Get
            SlabDepth = lSlabDepth
        End Get
        Set(ByVal Value As Double) 'in mm
            ' Exact Double comparison; any different number, including zero or negative, is stored
            ' and reported.
            If lSlabDepth <> Value Then
                Dim FromValue As Double = lSlabDepth
                lSlabDepth = Value
                ' CStr formats with the current culture, so the event text follows regional number
                ' settings.
                RaiseEvent InputPropertyValueChanged("Slab depth", CStr(FromValue), CStr(Value))
            End If
        End Set
    End Property
    Public Property CalculateDynamicInertia() As Boolean
        Get
            CalculateDynamicInertia = lCalculateDynamicInertia
        End Get
        Set(ByVal Value As Boolean)
            If lCalculateDynamicInertia <> Value Then
                lCalculateDynamicInertia = Value
                ' A Boolean change can only flip, so the old value is rebuilt with Not instead of
                ' being saved first.
                RaiseEvent InputPropertyValueChanged("Slab dynamic inertia is calculated", CStr(Not lCalculateDynamicInertia), CStr(lCalculateDynamicInertia))
            End If
        End Set
    End Property
    Public Property DynamicInertia() As Double 'in mm4
        Get
            DynamicInertia = lDynamicInertia
        End Get
        Set(ByVal Value As Double) 'in mm4
            ' No range check here; a value of 0 is stored like any other.
            If lDynamicInertia <> Value Then
                Dim FromValue As Double = lDynamicInertia
                lDynamicInertia = Value
                RaiseEvent InputPropertyValueChanged("Slab dinamic inertia", CStr(FromValue), CStr(Value))
            End If
        End Set
    End Property
    Public Property PlankThickness() As Double 'in mm
        Get
            PlankThickness = lPlankThickness
        End Get
        Set(ByVal Value As Double) 'in mm
            ' Raises the event only when the thickness actually changes.
            If lPlankThickness <> Value Then
                Dim FromValue As Double = lPlankThickness
                lPlankThickness = Value
                RaiseEvent InputPropertyValueChanged("Slab plank thickness", CStr(FromValue), CStr(Value))
            End If
        End Set
    End Property
    Public Property PlankWeight() As Double 'in kN/m2
        Get
            PlankWeight = lPlankWeight
        End Get
        Set(ByVal Value As Double) 'in kN/m2
            ' Raises the event only when the weight actually changes.
            If lPlankWeight <> Value Then
                Dim FromValue As Double = lPlankWeight
                lPlankWeight = Value
                RaiseEvent InputPropertyValueChanged("Slab plank weight", CStr(FromValue), CStr(Value))
            End If
        End Set
    End Property
    Public Property Isv() As Double 'in mm
        Get
            Isv = lIsv
        End Get
        Friend Set(ByVal Value As Double) 'in mm
            If lIsv <> Value Then
                lIsv = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Visible only inside the assembly; the setter stores silently like Isv.
    ''' </summary>
    Friend Property TotalSlabMass() As Double 'in kN/m2
        Get
            TotalSlabMass = lTotalSlabMass
        End Get
        Set(ByVal Value As Double) 'in kN/m2
            If lTotalSlabMass <> Value Then
                lTotalSlabMass = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigns the fields directly, so no change events fire during construction; Isv and
    ''' TotalSlabMass stay at 0.
    ''' </summary>
    Public Sub New()
        lSlabType = FVSMain.SlabTypes.Composite_Metal
        lConcreteType = FVSMain.ConcreteTypes.Normal
        lConstructionType = FVSMain.ConstructionTypes.PrecastComposite
        lprofile = New Profile()
        lSlabDepth = 130.0#
        lCalculateDynamicInertia = True
        lDynamicInertia = 0
        lPlankThickness = 75
        lPlankWeight = 1.8
    End Sub

    ''' <summary>
    ''' Re-raises profile changes unchanged, so subscribers need only listen to SlabDetails.
    ''' </summary>
    Private Sub lprofile_InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String) Handles lprofile.InputPropertyValueChanged
        RaiseEvent InputPropertyValueChanged(PropertyName, FromValue, ToValue)
    End Sub

End Class
