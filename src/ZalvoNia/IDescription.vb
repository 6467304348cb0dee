''' <summary>
''' Contract for objects that expose an editable description and raise ILostFocus with a name.
''' </summary>
Public Interface iDescription
    Event ILostFocus(ByVal name As String)
    Property Description() As String
End Interface
