''' <summary>
''' Adds a floating-point mouse position to a beam direction and position. The private constructor
''' passes BeamDirection.NA and the origin to the base, and every value stays read-only.
''' </summary>
Public Class MouseAndBeamPositionInfo
    Inherits BeamPositionInfo

    Private mMousePosition As PointF

    Private Sub New()
        MyBase.New(ZalvoNia.BeamDirection.NA, New Point(0, 0)) 'Default constructor
    End Sub

    Public Sub New(ByVal mouse As PointF, ByVal beamDir As BeamDirection, ByVal beamPos As Point)
        MyBase.New(beamDir, beamPos)
        mMousePosition = mouse
    End Sub

    Public ReadOnly Property MousePosition() As PointF
        Get
            Return mMousePosition
        End Get
    End Property

End Class
