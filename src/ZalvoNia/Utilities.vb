Module Utilities
    Public Function ConvertIndices(ByVal i As Long, ByVal j As Long) As String
        Dim s As String
        ' Column letter plus number. For example, (2, 5) gives "C5". Only i from 0 to 25 maps to
        ' A–Z.
        s = Chr(CInt(65 + i)) & j
        Return s
    End Function
End Module
