''' <summary>
''' Holds three floor-load inputs with defaults of 0.9, 3.5 and 0.0 (kPa per the field notes) and
''' reports each real change through InputPropertyValueChanged, with a readable label and the old
''' and new values. Every setter compares, stores and only then raises, so a listener already sees
''' the updated property inside its handler.
''' </summary>
Public Class Loadings
    Public Event InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)
    Private lCeilingServicesFinishes As Double = 0.9     'General[kpa]
    Private lImposedLoadOccupation As Double = 3.5      'General[kpa]
    Private lImposedLoadsPartitions As Double = 0.0     'General[kpa]

    Public Property CeilingServicesFinishes() As Double
        Get
            Return lCeilingServicesFinishes
        End Get
        Set(ByVal value As Double)
            ' Assigning the value already held raises nothing; only a differing number updates the
            ' field and fires the event.
            If Me.lCeilingServicesFinishes <> value Then
                Dim oldvalue = Me.lCeilingServicesFinishes
                Me.lCeilingServicesFinishes = value
                RaiseEvent InputPropertyValueChanged("Ceilings, services and finishes", oldvalue, value)
            End If
        End Set
    End Property
    Public Property ImposedLoadOccupation() As Double
        Get
            Return lImposedLoadOccupation
        End Get
        Set(ByVal value As Double)
            If Me.lImposedLoadOccupation <> value Then
                Dim oldvalue = Me.lImposedLoadOccupation
                Me.lImposedLoadOccupation = value
                ' Because the event parameters are String, the Double values are converted to text
                ' on raising; for example, going from 3.5 to 5 reports "Occupation" with the old
                ' and new values as text.
                RaiseEvent InputPropertyValueChanged("Occupation", oldvalue, value)
            End If
        End Set
    End Property
    Public Property ImposedLoadsPartitions() As Double
        Get
            Return lImposedLoadsPartitions
        End Get
        Set(ByVal value As Double)
            If Me.lImposedLoadsPartitions <> value Then
                Dim oldvalue = Me.lImposedLoadsPartitions
                Me.lImposedLoadsPartitions = value
                RaiseEvent InputPropertyValueChanged("Partitions", oldvalue, value)
            End If
        End Set
    End Property
End Class
