''' <summary>
''' Tab control that stores a description string for iDescription and can switch to a tab chosen by
''' its caption text.
''' </summary>
Public Class RalderixTabControl
    Inherits TabControl
    Implements iDescription

    Public Delegate Sub IGotFocusEventHandler(ByVal sender As RalderixTabControl)
    Public Event ILostFocus(ByVal sender As String) Implements iDescription.ILostFocus
    Public Event IGotFocus As IGotFocusEventHandler
    Private mDescription As String


#Region "Functions/Procedures"
    Property Description() As String Implements iDescription.Description
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Sub SelectTabPage(ByVal name As String)
        For i As Integer = 0 To TabCount - 1
            ' This matches the page's Text caption, not its Name. The first match wins, and no
            ' match leaves the current tab selected.
            If TabPages(i).Text = name Then
                SelectTab(i)
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
