''' <summary>
''' Drop-down list that reports focus and hover like its sibling controls and stores a description
''' for iDescription. It also has helpers that refill its items from a string array and select or
''' remove an item by its text. Unlike the check box, it raises ILostFocus when the pointer leaves
''' even while it has focus.
''' </summary>
Public Class RalderixComboBox
    Inherits ComboBox
    Implements iDescription
    Public Delegate Sub IGotFocusEventHandler(ByVal sender As RalderixComboBox)
    Public Event ILostFocus(ByVal sender As String) Implements iDescription.ILostFocus
    Public Event IGotFocus As IGotFocusEventHandler
    Private mDescription As String


#Region "Procedures"
    Sub New()
        MyBase.New()
        ' DropDownList stops free typing, so the text shown is always one of the list's items.
        Me.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDownList
    End Sub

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
    Private Sub RalderixComboBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub RalderixComboBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        RaiseEvent ILostFocus(Me.Name)
    End Sub
    Private Sub RalderixComboBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub RalderixComboBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        RaiseEvent ILostFocus(Me.Name)
    End Sub
#End Region

    Public Sub FillItems(ByRef array() As String)
        Me.Items.Clear()

        ' A Nothing array throws on Length, and the error is swallowed, which leaves the list
        ' empty after the Clear above.
        Try
            For i As Integer = 0 To array.Length - 1
                Me.Items.Add(array(i))
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub SelectItem(ByRef itemName As String)
        For i As Integer = 0 To Me.Items.Count - 1
            ' This compares each item's ToString text exactly. Only the first match is selected,
            ' and no match leaves the selection unchanged.
            If Me.Items(i).ToString = itemName Then
                Me.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub

    Public Sub RemoveItem(ByVal itemName As String)
        For i As Integer = 0 To Me.Items.Count - 1
            ' Exit For is needed because RemoveAt shifts later items down while the loop bound
            ' stays at the original Count - 1.
            If Me.Items(i).ToString = itemName Then
                Me.Items.RemoveAt(i)
                Exit For
            End If
        Next
    End Sub
End Class
