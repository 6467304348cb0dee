''' <summary>
''' Stores the identity and dimensions of a steel section, defaulting to type "UB" named "UB
''' 1016x305x487" with matching h, b, web, flange and root values, plus an Advanced flag. Each
''' setter stores a value only when it differs from the current one, then raises
''' InputPropertyValueChanged with a "Section ..." label and the old and new values as text. Type,
''' name and dimensions are independent fields: changing SectionName does not reload h, b or the
''' thicknesses, so callers must keep them consistent.
''' </summary>
Public Class Section
    Public Event InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)
    ''' <summary>
    ''' Fields start with values so a section is usable straight after New, as Row relies on when it
    ''' creates its top and bottom sections.
    ''' </summary>
    Private lSectionType As String = "UB"
    Private lSectionName As String = "UB 1016x305x487"
    Private lh As Double = 1.0361
    Private lb As Double = 0.3085
    Private ltweb As Double = 0.0300
    Private ltflange As Double = 0.0541
    Private lroot As Double = 0.0300
    Private lAdvanced As Boolean = False
    '-----------------------------------------------------

    Public Property SectionType As String
        Get
            Return lSectionType
        End Get
        Set(value As String)
            ' Label casing differs between "Section type" and "Section Name", so handlers matching
            ' on text must use each label exactly.
            If Me.lSectionType <> value Then
                Dim oldvalue = Me.lSectionType
                Me.lSectionType = value
                RaiseEvent InputPropertyValueChanged("Section type", oldvalue, value)
            End If
        End Set
    End Property
    Public Property SectionName As String
        Get
            Return lSectionName
        End Get
        Set(value As String)
            If Me.lSectionName <> value Then
                Dim oldvalue = Me.lSectionName
                Me.lSectionName = value
                RaiseEvent InputPropertyValueChanged("Section Name", oldvalue, value)
            End If
        End Set
    End Property
    Public Property h As Double
        Get
            Return lh
        End Get
        Set(value As Double)
            ' Comparison is exact: setting h to 1.0361 again raises nothing, while 1.036 counts as
            ' a change and reports old 1.0361 and new 1.036.
            If Me.lh <> value Then
                Dim oldvalue = Me.lh
                Me.lh = value
                RaiseEvent InputPropertyValueChanged("Section h", oldvalue, value)
            End If
        End Set
    End Property
    Public Property b As Double
        Get
            Return lb
        End Get
        Set(value As Double)
            If Me.lb <> value Then
                Dim oldvalue = Me.lb
                Me.lb = value

                RaiseEvent InputPropertyValueChanged("Section b", oldvalue, value)
            End If
        End Set
    End Property
    Public Property tweb As Double
        Get
            Return ltweb
        End Get
        Set(value As Double)
            If Me.ltweb <> value Then
                Dim oldvalue = Me.ltweb
                Me.ltweb = value

                RaiseEvent InputPropertyValueChanged("Section tweb", oldvalue, value)
            End If
        End Set
    End Property
    Public Property tflange As Double
        Get
            Return ltflange
        End Get
        Set(value As Double)
            If Me.ltflange <> value Then
                Dim oldvalue = Me.ltflange
                Me.ltflange = value

                RaiseEvent InputPropertyValueChanged("Section tflange", oldvalue, value)
            End If
        End Set
    End Property
    Public Property root As Double
        Get
            Return lroot
        End Get
        Set(value As Double)
            If Me.lroot <> value Then
                Dim oldvalue = Me.lroot
                Me.lroot = value

                ' No check keeps root, tweb or tflange within h or b, so inconsistent geometry is
                ' stored and reported like any other change.
                RaiseEvent InputPropertyValueChanged("Section root", oldvalue, value)
            End If
        End Set
    End Property
    Public Property Advanced As Boolean
        Get
            Return lAdvanced
        End Get
        Set(value As Boolean)
            If Me.lAdvanced <> value Then
                Me.lAdvanced = value
                ' The value is already stored, so Not lAdvanced recovers the old state; switching
                ' from False to True reports "False" then "True".
                RaiseEvent InputPropertyValueChanged("Section is advanced", Not Me.lAdvanced, Me.lAdvanced)
            End If
        End Set
    End Property
End Class
