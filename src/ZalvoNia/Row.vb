''' <summary>
''' Represents one row: span, depth and a deflection flag as inputs, a deflection result, and two
''' owned Section objects for top and bottom. Its own setters raise InputPropertyValueChanged only
''' on real changes. It also re-raises every event from its two sections with a "Row top " or "Row
''' bottom " prefix, so one subscription on the row also reports edits to its sections. The
''' constructor writes fields directly, so no events fire while defaults are set.
''' </summary>
Public Class Row
    Public Event InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)
    'INPUT PROPERTIES
    Private lSpan As Double
    Private lDepth As Double
    Private lCalculateDeflection As Boolean
    'OUTPUT PROPERTIES
    Private lDeflection As Double
    'INTERNAL PROPERTIES
    Private WithEvents lSectionTop As New Section
    Private WithEvents lSectionBot As New Section
    Private lA_Total As Double
    Private lSigmaPrm As Double

    Public Property Span As Double
        Get
            Return lSpan
        End Get
        Set(value As Double)
            If Me.lSpan <> value Then
                Dim oldvalue = Me.lSpan
                Me.lSpan = value
                RaiseEvent InputPropertyValueChanged("Row span", oldvalue, value)
            End If
        End Set
    End Property

    Public Property Depth As Double
        Get
            Return lDepth
        End Get
        Set(value As Double)
            If Me.lDepth <> value Then
                Dim oldvalue = Me.lDepth
                Me.lDepth = value

                RaiseEvent InputPropertyValueChanged("Row depth", oldvalue, value)
            End If
        End Set
    End Property

    Public Property Deflection As Double
        Get
            Return lDeflection
        End Get
        Set(value As Double)
            If Me.lDeflection <> value Then
                Dim oldvalue = Me.lDeflection
                Me.lDeflection = value
                RaiseEvent InputPropertyValueChanged("Row deflection", oldvalue, value)
            End If
        End Set
    End Property

    Public Property CalculateDeflection As Boolean
        Get
            Return lCalculateDeflection
        End Get
        Set(value As Boolean)
            If Me.lCalculateDeflection <> value Then
                Me.lCalculateDeflection = value
                ' Only a real change reaches this line, so the old value is always the negation of
                ' the new one; both Booleans travel as "True" or "False" text.
                RaiseEvent InputPropertyValueChanged("Row deflection is calculated", Not Me.lCalculateDeflection, Me.lCalculateDeflection)
            End If
        End Set
    End Property

    Public ReadOnly Property SectionTop As Section
        Get
            Return lSectionTop
        End Get
    End Property

    Public ReadOnly Property SectionBot As Section
        Get
            Return lSectionBot
        End Get
    End Property

    ''' <summary>
    ''' Unlike the public properties, this setter has no change check and raises no event, so
    ''' listeners never see updates to it.
    ''' </summary>
    Friend Property A_Total As Double
        Get
            Return lA_Total
        End Get
        Set(value As Double)
            Me.lA_Total = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults are span 10.0 m, depth 200 mm and deflection 0.0 mm; the deflection flag ends True
    ''' because the later assignment overrides the earlier False.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.lCalculateDeflection = False
        Me.lSpan = 10.0         '[m]
        Me.lDepth = 200         '[mm]
        Me.lCalculateDeflection = True
        Me.lDeflection = 0.0    '[mm]
        Me.lSigmaPrm = 0.0      '[kN/mm^2]

    End Sub
    'Declared as new->handles
    Private Sub lSectionTop_InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String) Handles lSectionTop.InputPropertyValueChanged
        ' Trace: setting SectionTop.h from 1.0361 to 1.0 makes the section raise "Section h",
        ' which arrives here and is re-raised as "Row top Section h" with the same old and new
        ' text.
        RaiseEvent InputPropertyValueChanged("Row top " & PropertyName, FromValue, ToValue)
    End Sub
    Private Sub lSectionBot_InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String) Handles lSectionBot.InputPropertyValueChanged
        RaiseEvent InputPropertyValueChanged("Row bottom " & PropertyName, FromValue, ToValue)
    End Sub
End Class
