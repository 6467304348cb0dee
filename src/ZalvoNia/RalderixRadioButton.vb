''' <summary>
''' Radio button that reports focus to listeners. Entering it or hovering over it raises IGotFocus
''' with the control, and leaving it raises ILostFocus with its Name. It also keeps a description
''' string for iDescription.
''' </summary>
Public Class RalderixRadioButton
    Inherits RadioButton
    Implements iDescription
    Public Delegate Sub IGotFocusEventHandler(ByVal sender As RalderixRadioButton)
    Public Event ILostFocus(ByVal sender As String) Implements iDescription.ILostFocus
    Public Event IGotFocus As IGotFocusEventHandler
    Private mDescription As Object
#Region "Properties"
    Property Description() As String Implements iDescription.Description
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property
#End Region

#Region "Events"
    Private Sub RalderixRadioButton_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub RalderixRadioButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        RaiseEvent ILostFocus(Me.Name)
    End Sub

    Private Sub RalderixRadioButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub RalderixRadioButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' While the button still has input focus, the pointer leaving does not count as losing
        ' focus; the Leave handler reports ILostFocus once focus moves elsewhere.
        If Not Me.Focused Then
            RaiseEvent ILostFocus(Me.Name)
        End If
    End Sub
#End Region

End Class
