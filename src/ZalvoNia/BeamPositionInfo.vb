''' <summary>
''' Holds a beam's direction and grid position as a read-only pair. Only the public constructor sets
''' them, and the private parameterless one stops creation without both values.
''' </summary>
Public Class BeamPositionInfo

    Private mBeamPosition As Point
    Private mBeamDirection As BeamDirection

    Private Sub New()
        'Default constructor
    End Sub

    Public Sub New(ByVal beamDir As BeamDirection, ByVal beamPos As Point)
        mBeamDirection = beamDir
        mBeamPosition = beamPos
    End Sub

    Public ReadOnly Property BeamDirection() As BeamDirection
        Get
            Return mBeamDirection
        End Get
    End Property

    Public ReadOnly Property BeamPosition() As Point
        Get
            Return mBeamPosition
        End Get
    End Property

End Class
