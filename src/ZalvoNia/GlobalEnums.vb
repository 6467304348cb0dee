''' <summary>
''' Shared enumerations giving fixed named choices used elsewhere in the program.
''' </summary>
Public Enum BeamDirection
    X
    Y
    NA
End Enum
Public Enum StartMode
    StandAlone
    Cellbeam
    FENVAVIA
End Enum
Public Enum SectionTypes
    UB
    UC
End Enum
Public Enum ImportFrom
    Cellbeam60
End Enum
