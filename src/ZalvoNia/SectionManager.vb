''' <summary>
''' Loads symmetrical I-section catalogues and serves them by index and by name. Both constructors
''' start every array with one empty slot and call LoadData. LoadData parses each line of
''' data\sections.UB and data\sections.UC through HandleAsSymetricalISection. It appends each valid
''' section to its type's array, with its name at the same index in a parallel list. Types that
''' yielded at least one section are listed in AvailableSectionTypes.
''' </summary>
Public Class SectionManager

    Private mUC() As SymetricalISection
    Private mUCList() As String
    Private mUB() As SymetricalISection
    Private mUBlist() As String
    Private mAvailableSections() As String

    Public Sub New()
        'Used the install path to load default
        ReDim mUC(0)
        ReDim mUB(0)
        ReDim mAvailableSections(0)
        ReDim mUBlist(0)
        ReDim mUCList(0)
        LoadData(My.Application.Info.DirectoryPath)

    End Sub

    ''' <summary>
    ''' Reads the data folder under the given path; a parse error in a catalogue escapes from the
    ''' constructor.
    ''' </summary>
    Public Sub New(ByRef path As String)
        ReDim mUC(0)
        ReDim mUB(0)
        ReDim mUBlist(0)
        ReDim mUCList(0)
        ReDim mAvailableSections(0)
        LoadData(path)
    End Sub

    ''' <summary>
    ''' Picks the array by the name's first two letters, then compares full names case-insensitively
    ''' and skips empty slots. It returns -1 when nothing matches or the prefix is neither UB nor
    ''' UC. For example, "ub 305x165x40" finds "UB 305x165x40".
    ''' </summary>
    Public Function IndexByName(ByVal SName As String) As String
        Dim index As Long = -1
        Dim ctr As Long
        If UCase(Mid(SName, 1, 2)) = "UB" Then
            For ctr = 0 To mUB.GetUpperBound(0)
                If Not mUB(ctr) Is Nothing AndAlso StrComp(mUB(ctr).Name, SName, CompareMethod.Text) = 0 Then
                    index = ctr
                    Exit For
                End If
            Next
        ElseIf UCase(Mid(SName, 1, 2)) = "UC" Then
            For ctr = 0 To mUC.GetUpperBound(0)
                If Not mUC(ctr) Is Nothing AndAlso StrComp(mUC(ctr).Name, SName, CompareMethod.Text) = 0 Then
                    index = ctr
                    Exit For
                End If
            Next
        End If
        Return index
    End Function


    ''' <summary>
    ''' Each catalogue file is optional; a missing file, or one with no valid line, leaves that type
    ''' out of mAvailableSections.
    ''' </summary>
    Private Sub LoadData(ByRef path As String)

        Dim secTyp() As String = New String() {"UB", "UC"}
        Dim availIndex As Integer = 0
        Dim secType As Integer
        For secType = 0 To secTyp.Length - 1
            If New IO.FileInfo(path & "\data\sections." & secTyp(secType)).Exists Then
                Dim sr As IO.StreamReader = New IO.StreamReader(path & "\data\sections." & secTyp(secType))
                Dim str As String
                Dim SISect As SymetricalISection
                Dim enteredData As Boolean = False
                Try

                Do While Not sr.EndOfStream
                    str = sr.ReadLine()
                    ' A line that yields Nothing is dropped. A non-numeric dimension throws from
                    ' Double.Parse and stops loading instead.
                    SISect = HandleAsSymetricalISection(str, secTyp(secType))
                    If Not SISect Is Nothing Then
                        Select Case SISect.SectionType
                            Case SectionTypes.UB
                                AddSectionSymetricalI(mUB, SISect, mUBlist)
                                enteredData = True
                            Case SectionTypes.UC
                                AddSectionSymetricalI(mUC, SISect, mUClist)
                                enteredData = True
                        End Select
                    End If
                Loop
                Finally
                ' Closing in Finally releases the file even when Double.Parse throws partway
                ' through.
                sr.Close()
                End Try
                sr = Nothing
                If enteredData Then
                    ' availIndex starts at 0, so the first type found overwrites the initial empty
                    ' slot. With no sections loaded, the array keeps its single Nothing entry.
                    ReDim Preserve mAvailableSections(availIndex)
                    mAvailableSections(availIndex) = secTyp(secType)
                    availIndex += 1
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Both arrays are ByRef because ReDim Preserve replaces them. An array holding only the
    ''' initial Nothing slot is filled at index 0; otherwise the item goes at Length, e.g. index 1
    ''' after the first add. The name lands at the same index, so list positions match section
    ''' positions.
    ''' </summary>
    Private Sub AddSectionSymetricalI(ByRef data() As SymetricalISection, ByRef section As SymetricalISection, ByRef availableList() As String)
        Dim ctr As Integer
        If data.Length - 1 = 0 And data(0) Is Nothing Then
            ctr = 0
        Else
            ctr = data.Length
        End If
        ReDim Preserve data(ctr)
        data(ctr) = section
        ReDim Preserve availableList(ctr)
        availableList(ctr) = section.Name
    End Sub

    ''' <summary>
    ''' Parses one line of key=value pairs separated by ';'. Keys are case-insensitive and unknown
    ''' keys are ignored. It returns Nothing when the name or any of h, b, tweb, tflange or root is
    ''' missing or zero.
    ''' </summary>
    Private Function HandleAsSymetricalISection(ByVal str As String, ByVal secType As String) As SymetricalISection
        Dim i As Integer
        Dim newSection As SymetricalISection
        Dim nSecType As SectionTypes = GetSectionType(secType)
        Dim depth As Double
        Dim width As Double
        Dim webThick As Double
        Dim flangeThick As Double
        Dim rootRadius As Double
        Dim AdvanceVar As Boolean
        Dim name As String = ""


        ' Every ';' or '=' splits alike, so tarr alternates key and value. For
        ' "name=305x165x40;h=303.4", tNum ends at 3 and tarr holds name, 305x165x40, h, 303.4.
        Dim tarr(0) As String
        Dim tNum As String = 0
        Dim tegenwaarde As Integer = 0
        'Var voor start van iteratie

        'iteratie
        For i = 0 To str.Length - 1
            If str.Substring(i, 1) = ";" Or str.Substring(i, 1) = "=" Then
                ReDim Preserve tarr(tNum)
                tarr(tNum) = str.Substring(tegenwaarde, i - tegenwaarde)
                tegenwaarde = i + 1
                tNum = tNum + 1
            End If
        Next
        ReDim Preserve tarr(tNum)

        ' After the loop i equals str.Length, so the text after the last separator becomes the
        ' final token.
        tarr(tNum) = str.Substring(tegenwaarde, i - tegenwaarde)

        ' Stepping by 2 up to tNum - 1 visits each key, with its value at i + 1; in the example, i
        ' takes 0 and 2.
        For i = 0 To tNum - 1 Step 2
            Select Case tarr(i).ToLower
                Case "name"
                    ' The file's type is prefixed, so name=305x165x40 in the UB file becomes "UB
                    ' 305x165x40".
                    name = secType.ToUpper & " " & tarr(i + 1)
                Case "advanced"
                    Select Case tarr(i + 1).ToLower
                        Case "yes"
                            AdvanceVar = True
                        Case "no"
                            AdvanceVar = False
                        Case Else
                            AdvanceVar = False
                    End Select
                Case "h"
                    ' The catalogues write a decimal point, so they are read with the invariant culture.
                    depth = Double.Parse(tarr(i + 1), Globalization.CultureInfo.InvariantCulture)
                Case "b"
                    width = Double.Parse(tarr(i + 1), Globalization.CultureInfo.InvariantCulture)
                Case "tweb"
                    webThick = Double.Parse(tarr(i + 1), Globalization.CultureInfo.InvariantCulture)
                Case "tflange"
                    flangeThick = Double.Parse(tarr(i + 1), Globalization.CultureInfo.InvariantCulture)
                Case "root"
                    rootRadius = Double.Parse(tarr(i + 1), Globalization.CultureInfo.InvariantCulture)
                Case Else
            End Select

        Next

        If AdvanceVar And name <> "" Then
            ' Inserts K after the first character: "UB 305x165x40" becomes "UKB 305x165x40".
            name = name.Substring(0, 1) & ("K") + name.Substring(1)
        End If
        If name = "" Or depth = 0 Or width = 0 Or webThick = 0 Or flangeThick = 0 Or rootRadius = 0 Then
        Else
            ' Each dimension is divided by 1000 before storing, so h=303.4 is passed as 0.3034.
            newSection = New SymetricalISection(name, nSecType, depth / 1000, width / 1000, webThick / 1000, flangeThick / 1000, rootRadius / 1000, AdvanceVar)
        End If

        Return newSection
    End Function

    ''' <summary>
    ''' Returns the position of the first enum name equal to secType, compared case-sensitively, as
    ''' a SectionTypes value; no match leaves the default 0.
    ''' </summary>
    Private Function GetSectionType(ByRef secType As String) As SectionTypes
        Dim retType As SectionTypes
        Dim ctr As Integer
        Dim types() As String = System.Enum.GetNames(retType.GetType())
        For ctr = 0 To types.Length - 1
            If secType = types(ctr) Then
                retType = ctr
                Exit For
            End If
        Next
        Return retType
    End Function


    Public ReadOnly Property AvailableSectionTypes() As String()
        Get
            Return mAvailableSections
        End Get
    End Property

    ''' <summary>
    ''' This is the default property, so manager(i) returns the UB section at i; an index outside
    ''' the array throws.
    ''' </summary>
    Default Public ReadOnly Property UB(ByVal index As Integer) As SymetricalISection
        Get
            Return mUB(index)
        End Get
    End Property

    Public ReadOnly Property UC(ByVal index As Integer) As SymetricalISection
        Get
            Return mUC(index)
        End Get
    End Property

    ''' <summary>
    ''' Returns the name list whose indexes line up with UB or UC; any other type from
    ''' GetSectionType gives Nothing.
    ''' </summary>
    Public ReadOnly Property AvalableSections(ByVal secType As String) As String()
        Get
            Select Case GetSectionType(secType)
                Case ZalvoNia.SectionTypes.UB
                    Return mUBlist
                Case ZalvoNia.SectionTypes.UC
                    Return mUClist
                Case Else
                    Return Nothing
            End Select

        End Get

    End Property

End Class
