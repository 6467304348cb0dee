''' <summary>
''' Check box that reports focus to listeners. Gaining input focus or mouse hover raises IGotFocus
''' with the control itself, and leaving it raises ILostFocus with its Name. It also stores a
''' description string for iDescription.
''' </summary>
Public Class RalderixCheckBox
    Inherits CheckBox
    Implements iDescription
    Public Delegate Sub IGotFocusEventHandler(ByVal sender As RalderixCheckBox)
    Private mDescription As Object
    Public Event ILostFocus(ByVal sender As String) Implements iDescription.ILostFocus
    Public Event IGotFocus As IGotFocusEventHandler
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
    Private Sub RalderixCheckBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub RalderixCheckBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        RaiseEvent ILostFocus(Me.Name)
    End Sub
    Private Sub RalderixCheckBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub RalderixCheckBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' This is skipped while the box still holds input focus, so a pointer moving away does not
        ' end keyboard focus; the Leave handler raises ILostFocus once focus really moves.
        If Not Me.Focused Then
            RaiseEvent ILostFocus(Me.Name)
        End If
    End Sub
#End Region

End Class
