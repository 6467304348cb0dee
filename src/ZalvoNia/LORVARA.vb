
''' <summary>
''' Shares one EventViewer across the program: SetEH stores it, and eh returns it.
''' </summary>
Public Class LORVARA

    Private Shared meh As EventViewer

    Friend Shared ReadOnly Property eh() As EventViewer
        Get
            Return meh
        End Get
    End Property

    Public Shared Sub SetEH(ByRef EventHandler As EventViewer)
        meh = EventHandler
    End Sub


End Class
