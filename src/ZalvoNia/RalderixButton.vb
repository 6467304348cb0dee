''' <summary>
''' Button that implements iDescription by keeping a description string in a private field, and
''' declares got-focus and lost-focus events with the same signatures as its sibling controls.
''' </summary>
Public Class RalderixButton
    Inherits Button
    Implements iDescription

    Public Delegate Sub IGotFocusEventHandler(ByVal sender As RalderixButton)
    Public Event ILostFocus(ByVal sender As String) Implements iDescription.ILostFocus
    Public Event IGotFocus As IGotFocusEventHandler
    Private mDescription As Object

    Property Description() As String Implements iDescription.Description
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

End Class
