''' <summary>
''' The project's title block: seven text fields shown in the reports and saved in the .fvs file.
''' Each setter raises InputValueUpdated only when the text differs.
''' </summary>
Public Class ProjectDetails
    ''' <summary>
    ''' Handlers receive the property's name as text, plus the old and new values; the event is
    ''' raised after the field already holds the new value.
    ''' </summary>
    Public Event InputValueUpdated(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)
    ''' <summary>
    ''' These seven backing fields each start as "", so a getter returns empty text rather than
    ''' Nothing before any assignment.
    ''' </summary>
    Private lCompany As String = ""
    Private lClient As String = ""
    Private lProject As String = ""
    Private lFloorRef As String = ""
    Private lJobNumber As String = ""
    Private lEngineer As String = ""
    Private lRevision As String = ""
    Public Property Company() As String
        Get
            Return lCompany
        End Get
        Set(ByVal value As String)
            ' VB's string <> treats Nothing as equal to "", so setting Nothing on an empty field
            ' raises no event and leaves "", while setting "" after "Acme" raises with FromValue
            ' "Acme" and ToValue "".
            If Me.lCompany <> value Then
                ' Kept before the overwrite so the event can report the replaced text.
                Dim oldvalue = Me.lCompany
                ' Assigned before RaiseEvent, so a handler that reads Company sees the new value.
                Me.lCompany = value
                ' The event carries no sender, so this literal is all that tells handlers which
                ' field changed; it must match the property's name.
                RaiseEvent InputValueUpdated("Company", oldvalue, value)
            End If
        End Set
    End Property
    Public Property Client() As String
        Get
            Return lClient
        End Get
        Set(ByVal value As String)
            If Me.lClient <> value Then
                Dim oldvalue = Me.lClient
                Me.lClient = value
                RaiseEvent InputValueUpdated("Client", oldvalue, value)
            End If
        End Set
    End Property
    Public Property Project() As String
        Get
            Return lProject
        End Get
        Set(ByVal value As String)
            If Me.lProject <> value Then
                Dim oldvalue = Me.lProject
                Me.lProject = value
                RaiseEvent InputValueUpdated("Project", oldvalue, value)
            End If
        End Set
    End Property
    Public Property FloorRef() As String
        Get
            Return lFloorRef
        End Get
        Set(ByVal value As String)
            If Me.lFloorRef <> value Then
                Dim oldvalue = Me.lFloorRef
                Me.lFloorRef = value
                RaiseEvent InputValueUpdated("FloorRef", oldvalue, value)
            End If
        End Set
    End Property
    Public Property JobNumber() As String
        Get
            Return lJobNumber
        End Get
        Set(ByVal value As String)
            If Me.lJobNumber <> value Then
                Dim oldvalue = Me.lJobNumber
                Me.lJobNumber = value
                RaiseEvent InputValueUpdated("JobNumber", oldvalue, value)
            End If
        End Set
    End Property
    Public Property Engineer() As String
        Get
            Return lEngineer
        End Get
        Set(ByVal value As String)
            If Me.lEngineer <> value Then
                Dim oldvalue = Me.lEngineer
                Me.lEngineer = value
                RaiseEvent InputValueUpdated("Engineer", oldvalue, value)
            End If
        End Set
    End Property
    Public Property Revision() As String
        Get
            Return lRevision
        End Get
        Set(ByVal value As String)
            If Me.lRevision <> value Then
                Dim oldvalue = Me.lRevision
                Me.lRevision = value
                ' Every setter differs only in its field and name literal, so a new field needs
                ' the same compare, save, assign and raise steps in this order.
                RaiseEvent InputValueUpdated("Revision", oldvalue, value)
            End If
        End Set
    End Property
End Class
