''' <summary>
''' Keeps the properties of a slab profile, starting from a full default set for the profile named
''' "R51/0.9", and announces each change through InputPropertyValueChanged. Every setter uses the
''' same guard: compare the new value with the stored one, keep the old value, store the new one,
''' then raise an event labelled "Slab profile ..." with both values converted to text. Listeners
''' therefore read the updated property inside their handler, and unchanged assignments produce no
''' event.
''' </summary>
Public Class Profile
    Public Event InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)
    ''' <summary>
    ''' These defaults describe one profile together, but changing Name does not touch the numeric
    ''' fields, so a caller switching profiles must set each dimension itself.
    ''' </summary>
    Private lName As String = "R51/0.9"
    Private lhp As Double = 0.051
    Private lst As Double = 0.15
    Private lwcr As Double = 0.04
    Private lwtr As Double = 0.137
    Private lwt As Double = 135
    Private ltn As Double = 0.0009
    Private lIxp As Double = 0.0000006346
    Private lyp As Double = 0.0162
    Private lap As Double = 0.001603
    Private lVoidArea As Double = 0.00901
    '------------------------------
    Public Property Name() As String
        Get
            Return lName
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and an empty string as equal, so swapping one
            ' for the other raises no event.
            If Me.lName <> value Then
                Dim oldvalue = Me.lName
                Me.lName = value
                RaiseEvent InputPropertyValueChanged("Slab profile type", oldvalue, value)
            End If
        End Set
    End Property
    Public Property hp() As Double
        Get
            Return lhp
        End Get
        Set(ByVal value As Double)
            ' Double comparison is exact: 0.051 against 0.0510000001 counts as a change, and
            ' because NaN never equals itself, assigning NaN raises the event on every set.
            If Me.lhp <> value Then
                Dim oldvalue = Me.lhp
                Me.lhp = value
                RaiseEvent InputPropertyValueChanged("Slab profile hp", oldvalue, value)
            End If
        End Set
    End Property
    Public Property st() As Double
        Get
            Return lst
        End Get
        Set(ByVal value As Double)
            If Me.lst <> value Then
                Dim oldvalue = Me.lst
                Me.lst = value
                RaiseEvent InputPropertyValueChanged("Slab profile st", oldvalue, value)
            End If
        End Set
    End Property
    Public Property wcr() As Double
        Get
            Return lwcr
        End Get
        Set(ByVal value As Double)
            If Me.lwcr <> value Then
                Dim oldvalue = Me.lwcr
                Me.lwcr = value
                RaiseEvent InputPropertyValueChanged("Slab profile wcr", oldvalue, value)
            End If
        End Set
    End Property
    Public Property wtr() As Double
        Get
            Return lwtr
        End Get
        Set(ByVal value As Double)
            If Me.lwtr <> value Then
                Dim oldvalue = Me.lwtr
                Me.lwtr = value
                RaiseEvent InputPropertyValueChanged("Slab profile wtr", oldvalue, value)
            End If
        End Set
    End Property
    Public Property wt() As Double
        Get
            Return lwt
        End Get
        Set(ByVal value As Double)
            If Me.lwt <> value Then
                Dim oldvalue = Me.lwt
                Me.lwt = value
                ' The label uses the property's short name as it stands, so handlers that match on
                ' text must compare against "Slab profile wt" exactly.
                RaiseEvent InputPropertyValueChanged("Slab profile wt", oldvalue, value)
            End If
        End Set
    End Property
    Public Property tn() As Double
        Get
            Return ltn
        End Get
        Set(ByVal value As Double)
            If Me.ltn <> value Then
                Dim oldvalue = Me.ltn
                Me.ltn = value
                RaiseEvent InputPropertyValueChanged("Slab profile tn", oldvalue, value)
            End If
        End Set
    End Property
    Public Property Ixp() As Double
        Get
            Return lIxp
        End Get
        Set(ByVal value As Double)
            If Me.lIxp <> value Then
                Dim oldvalue = Me.lIxp
                Me.lIxp = value
                ' The Ixp default is about 6.3e-7, so its text in the event can appear in exponent
                ' form rather than as a plain decimal.
                RaiseEvent InputPropertyValueChanged("Slab profile Ixp", oldvalue, value)
            End If
        End Set
    End Property
    Public Property yp() As Double
        Get
            Return lyp
        End Get
        Set(ByVal value As Double)
            If Me.lyp <> value Then
                Dim oldvalue = Me.lyp
                Me.lyp = value
                RaiseEvent InputPropertyValueChanged("Slab profile yp", oldvalue, value)
            End If
        End Set
    End Property
    Public Property ap() As Double
        Get
            Return lap
        End Get
        Set(ByVal value As Double)
            If Me.lap <> value Then
                Dim oldvalue = Me.lap
                Me.lap = value
                RaiseEvent InputPropertyValueChanged("Slab profile ap", oldvalue, value)
            End If
        End Set
    End Property
    Public Property VoidArea() As Double
        Get
            Return lVoidArea
        End Get
        Set(ByVal value As Double)
            If Me.lVoidArea <> value Then
                Dim oldvalue = Me.lVoidArea
                Me.lVoidArea = value
                ' As with every setter above, nothing checks range or sign; zero or negative areas
                ' are stored and reported as ordinary changes.
                RaiseEvent InputPropertyValueChanged("Slab profile VoidArea", oldvalue, value)
            End If
        End Set
    End Property

End Class
