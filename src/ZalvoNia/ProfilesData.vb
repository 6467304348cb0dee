''' <summary>
''' The table of slab deck profiles, read from data\profiles.dat next to the program. One line per
''' profile, as key=value pairs joined by ';' (name=Holorib/1.2;hp=0.051;...), in the units of
''' Profile: hp, st, wcr, wtr, tn and yp in m, Ixp in m4/m, ap and VoidArea in m2/m, wt in N/m2.
''' Numbers use a point as decimal separator. A profile's index is its place in the file.
''' </summary>
Public Class ProfilesData
    Private mProfiles As New List(Of Profile)

    ''' <summary>
    ''' A missing file leaves the table empty; blank lines and unknown keys are skipped.
    ''' </summary>
    Public Sub New(ByVal path As String)
        Dim fileName As String = IO.Path.Combine(path, "data", "profiles.dat")
        If Not IO.File.Exists(fileName) Then Exit Sub
        For Each line As String In IO.File.ReadAllLines(fileName)
            If line.Trim = "" Then Continue For
            Dim p As New Profile
            For Each pair As String In line.Split(";"c)
                Dim kv() As String = pair.Split("="c)
                If kv.Length <> 2 Then Continue For
                Dim key As String = kv(0).Trim.ToLower
                If key = "name" Then
                    p.Name = kv(1).Trim
                    Continue For
                End If
                Dim value As Double = Double.Parse(kv(1), Globalization.CultureInfo.InvariantCulture)
                Select Case key
                    Case "hp" : p.hp = value
                    Case "st" : p.st = value
                    Case "wcr" : p.wcr = value
                    Case "wtr" : p.wtr = value
                    Case "wt" : p.wt = value
                    Case "tn" : p.tn = value
                    Case "ixp" : p.Ixp = value
                    Case "yp" : p.yp = value
                    Case "ap" : p.ap = value
                    Case "voidarea" : p.VoidArea = value
                End Select
            Next
            mProfiles.Add(p)
        Next
    End Sub

    ''' <summary>
    ''' Returns the index of the named profile, ignoring case, or -1 if it is not in the table.
    ''' </summary>
    Public Function IndexByName(ByVal name As String) As Long
        For i As Integer = 0 To mProfiles.Count - 1
            If StrComp(mProfiles(i).Name, name, CompareMethod.Text) = 0 Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The names in index order, so a list filled from them shares the table's indexes.
    ''' </summary>
    Public Function ProfileNames() As String()
        Return mProfiles.Select(Function(p) p.Name).ToArray()
    End Function

    Public ReadOnly Property ProfileName(ByVal index As Integer) As String
        Get
            Return mProfiles(index).Name
        End Get
    End Property
    Public ReadOnly Property hp(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).hp
        End Get
    End Property
    Public ReadOnly Property st(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).st
        End Get
    End Property
    Public ReadOnly Property wcr(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).wcr
        End Get
    End Property
    Public ReadOnly Property wtr(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).wtr
        End Get
    End Property
    Public ReadOnly Property wt(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).wt
        End Get
    End Property
    Public ReadOnly Property tn(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).tn
        End Get
    End Property
    Public ReadOnly Property Ixp(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).Ixp
        End Get
    End Property
    Public ReadOnly Property yp(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).yp
        End Get
    End Property
    Public ReadOnly Property ap(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).ap
        End Get
    End Property
    Public ReadOnly Property VoidArea(ByVal index As Integer) As Double
        Get
            Return mProfiles(index).VoidArea
        End Get
    End Property
End Class
