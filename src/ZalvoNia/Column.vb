''' <summary>
''' Holds the input for a column: span, depth, deflection and whether deflection is calculated, plus
''' a top and a bottom Section. Each public setter raises InputPropertyValueChanged only when its
''' value changes. Events from the two Sections are re-raised with a "Column top " or "Column bottom
''' " prefix, so listeners subscribe to the Column alone. The constructor writes defaults straight
''' into the fields, so no events fire during construction.
''' </summary>
Public Class Column

    Public Event InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String)
    ''' <summary>
    ''' The Sections are created inline, and SectionTop and SectionBot have no setter. As a result,
    ''' these instances are never replaced and their Handles wiring stays attached for the life of
    ''' the Column.
    ''' </summary>
    Dim WithEvents lSectionTop As New Section
    Dim WithEvents lSectionBot As New Section
    ''' <summary>
    ''' The constructor overwrites this False with True.
    ''' </summary>
    Dim lCalculateDeflection As Boolean = False

    Public Property Span() As Double
        Get
            Return lSpan
        End Get
        Set(ByVal Value As Double)
            If Not lSpan = Value Then
                Dim FromValue As Double = lSpan
                lSpan = Value
                ' The Double values are converted implicitly to the event's String parameters.
                RaiseEvent InputPropertyValueChanged("Column span", FromValue, Value)
            End If
        End Set
    End Property
    Dim lSpan As Double

    Public Property Depth() As Double
        Get
            Return lDepth
        End Get
        Set(ByVal Value As Double)
            If Not lDepth = Value Then
                Dim FromValue As Double = lDepth
                lDepth = Value
                RaiseEvent InputPropertyValueChanged("Column depth", FromValue, Value)
            End If
        End Set
    End Property
    Dim lDepth As Double

    Public Property Deflection() As Double
        Get
            Return lDeflection
        End Get
        Set(ByVal Value As Double)
            If Not lDeflection = Value Then
                Dim FromValue As Double = lDeflection
                lDeflection = Value
                RaiseEvent InputPropertyValueChanged("Column deflection", FromValue, Value)
            End If
        End Set
    End Property
    Dim lDeflection As Double

    Public Property CalculateDeflection() As Boolean
        Get
            Return lCalculateDeflection
        End Get
        Set(ByVal Value As Boolean)
            If Not lCalculateDeflection = Value Then
                lCalculateDeflection = Value
                ' This is raised after the assignment, so Not lCalculateDeflection is the old
                ' value and lCalculateDeflection is the new one.
                RaiseEvent InputPropertyValueChanged("Column deflection is calculated", Not lCalculateDeflection, lCalculateDeflection)
            End If
        End Set
    End Property

    Public ReadOnly Property SectionTop() As Section
        Get
            Return lSectionTop
        End Get
    End Property

    Public ReadOnly Property SectionBot() As Section
        Get
            Return lSectionBot
        End Get
    End Property

    Dim lA_Total As Double      'Equiv. area of the columns above and below 

    ''' <summary>
    ''' This property is Friend with no event and no change check. It is a computed value rather
    ''' than a user input.
    ''' </summary>
    Friend Property A_Total() As Double
        Get
            Return lA_Total
        End Get
        Set(ByVal Value As Double)
            lA_Total = Value
        End Set
    End Property
    Private lSigmaPrm As Double

    ''' <summary>
    ''' Defaults are a 7.45 span, a depth of 686 and zero deflection. They bypass the setters, so
    ''' listeners attached later do not see them as changes.
    ''' </summary>
    Public Sub New()
        lSpan = 7.45
        lDepth = 686
        lCalculateDeflection = True
        lDeflection = 0
        lSigmaPrm = 0
    End Sub

    Private Sub lSectionTop_InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String) Handles lSectionTop.InputPropertyValueChanged
        ' Prefixing the Section's label keeps top and bottom changes distinguishable, for example
        ' "Column top " followed by the Section's own property name.
        RaiseEvent InputPropertyValueChanged("Column top " & PropertyName, FromValue, ToValue)
    End Sub

    Private Sub lSectionBot_InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String) Handles lSectionBot.InputPropertyValueChanged
        RaiseEvent InputPropertyValueChanged("Column bottom " & PropertyName, FromValue, ToValue)
    End Sub
End Class
