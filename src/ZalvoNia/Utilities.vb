''' <summary>
''' Returns i as a letter (0 gives A) followed by j, so (2,5) gives "C5".
''' </summary>
Module Utilities
    Public Function ConvertIndices(ByVal i As Long, ByVal j As Long) As String
        Return Chr(CInt(65 + i)) & j
    End Function
End Module
