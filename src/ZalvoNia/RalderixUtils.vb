''' <summary>
''' SetEnumValue returns the position of name among target's enum names, compared exactly, or 0 when
''' nothing matches.
''' </summary>
Public Class RalderixUtils

    Public Shared Function SetEnumValue(ByRef target As System.Enum, ByRef name As String) As Integer

        Dim returnvalue As Integer
        Dim types() As String = System.Enum.GetNames(target.GetType())
        Dim ctr As Integer
        For ctr = 0 To types.Length - 1
            If types(ctr) = name Then
                returnvalue = ctr
                Exit For
            End If
        Next
        Return returnvalue
    End Function
End Class
