' Holds the vibration design criteria: a numeric damping ratio and three text selections. Each
' setter compares against the stored value and raises InputPropertyValueChanged, with a display
' label and old and new text, only when the value differs. No setter validates its input.
Imports Microsoft.VisualBasic.ControlChars
Imports System.Math
Public Class DesignCriteria
    ''' <summary>
    ''' The defaults pair a 4.5 damping ratio with the matching description texts. No event is
    ''' raised for these initial values.
    ''' </summary>
    Dim lDampingRatio As Double = 4.5
    Dim lDampingRatioDescription As String = "Partitions interrupt mode of vibration"
    Dim lWeightingRatioDescription As String = "Critical areas (e.g. operating theatres)"
    Dim lAxis As String = "Z"

    Public Event InputPropertyValueChanged(PropertyName As String, FromValue As String, ToValue As String)

    Public Property DampingRatio() As Double
        Get
            Return lDampingRatio
        End Get
        Set(ByVal Value As Double)
            ' The Double comparison is exact, so any different value, however small the
            ' difference, raises the event.
            If Not lDampingRatio = Value Then
                Dim FromValue As Double = lDampingRatio
                lDampingRatio = Value
                RaiseEvent InputPropertyValueChanged("Damping ratio", FromValue, Value)
            End If
        End Set
    End Property

    Public Property DampingRatioDescription() As String
        Get
            Return lDampingRatioDescription
        End Get
        Set(ByVal Value As String)
            ' VB's = treats Nothing and "" as equal. Switching between the two raises no event.
            If Not lDampingRatioDescription = Value Then
                Dim FromValue As String = lDampingRatioDescription
                lDampingRatioDescription = Value
                RaiseEvent InputPropertyValueChanged("Damping ratio selection", FromValue, Value)
            End If
        End Set
    End Property

    Public Property WeightingRatioDescription() As String
        Get
            Return lWeightingRatioDescription
        End Get
        Set(ByVal Value As String)
            If Not lWeightingRatioDescription = Value Then
                Dim FromValue As String = lWeightingRatioDescription
                lWeightingRatioDescription = Value
                RaiseEvent InputPropertyValueChanged("Frequency weighting factor selection", FromValue, Value)
            End If
        End Set
    End Property

    Public Property Axis() As String
        Get
            Return lAxis
        End Get
        Set(ByVal Value As String)
            ' Axis accepts any string, and "Z" is only the default. The event label calls it the
            ' weighting ratio axis.
            If Not lAxis = Value Then
                Dim FromValue As String = lAxis
                lAxis = Value
                RaiseEvent InputPropertyValueChanged("Frequency weighting ratio axis", FromValue, Value)
            End If
        End Set
    End Property

End Class
