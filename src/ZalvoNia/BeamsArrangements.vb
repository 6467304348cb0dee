' Holds the user's choices for beam type, secondary beam layout and three structural flags. Each
' setter first compares the incoming value with the stored one. It raises
' InputPropertyValueChanged only when the value actually changes, passing a readable label with
' the old and new values as text. The two enum setters accept only the members they list and throw
' for anything else. Assigning the current value raises no event.
Option Explicit On 
Imports System.Windows.Forms
''' <summary>
''' Represent the arrangement of beams.
''' </summary>
Public Class BeamsArrangements
    ''' <summary>
    ''' Defaults are CellBeam, one secondary beam, and all three flags True. These hold until a
    ''' setter changes them, and no event is raised for these initial values.
    ''' </summary>
    Dim lBeamType As FVSMain.BeamTypes = FVSMain.BeamTypes.CellBeam
    Dim lSecondaryBeamArrangement As FVSMain.SecondaryBeamArrangements = FVSMain.SecondaryBeamArrangements.One_secondary_beam
    Dim lComposite As Boolean = True
    Dim lSecondaryBeamContinuousOverSupport As Boolean = True
    Dim lPrimaryEdgeBeamsSupportingCladding As Boolean = True

    ''' <summary>
    ''' FromValue and ToValue are strings. The enum setters pass member names from Enum.GetName, and
    ''' the Boolean setters rely on implicit conversion to "True" or "False".
    ''' </summary>
    Public Event InputPropertyValueChanged(ByVal PropertyName As String, ByVal FromValue As String, ByVal ToValue As String)

    Public Property BeamType() As FVSMain.BeamTypes
        Get
            Return lBeamType
        End Get
        Set(value As FVSMain.BeamTypes)
            ' Only CellBeam and FENVAVIA are accepted. Any other value throws and leaves the stored
            ' type unchanged.
            If value = FVSMain.BeamTypes.CellBeam Or value = FVSMain.BeamTypes.FENVAVIA Then
                If Not lBeamType = value Then
                    ' The old value is captured before the overwrite so the event can report both
                    ' sides of the change.
                    Dim FromValue As FVSMain.BeamTypes = lBeamType
                    lBeamType = value
                    RaiseEvent InputPropertyValueChanged("Beam type", [Enum].GetName(GetType(FVSMain.BeamTypes), FromValue), [Enum].GetName(GetType(FVSMain.BeamTypes), value))
                End If
            Else
                Throw New ArgumentOutOfRangeException("Class BeamsArrangements - Property Let BeamType: Value: " & value & " is out of range (0-1)")
            End If
        End Set
    End Property

    Public Property SecondaryBeamArrangement() As FVSMain.SecondaryBeamArrangements
        Get
            Return lSecondaryBeamArrangement
        End Get
        Set(value As FVSMain.SecondaryBeamArrangements)
            ' Only these three arrangements are accepted. Any other value reaches the Throw and
            ' leaves lSecondaryBeamArrangement unchanged.
            If value = FVSMain.SecondaryBeamArrangements.No_secondary_beams Or value = FVSMain.SecondaryBeamArrangements.One_secondary_beam Or value = FVSMain.SecondaryBeamArrangements.Two_secondary_beams Then
                If Not lSecondaryBeamArrangement = value Then
                    Dim FromValue As FVSMain.SecondaryBeamArrangements = lSecondaryBeamArrangement
                    lSecondaryBeamArrangement = value
                    RaiseEvent InputPropertyValueChanged("Secondary beams arrangement", [Enum].GetName(GetType(FVSMain.SecondaryBeamArrangements), FromValue), [Enum].GetName(GetType(FVSMain.SecondaryBeamArrangements), value))
                End If
            Else
                Throw New ArgumentOutOfRangeException("Class BeamsArrangements - Property Let SecondaryBeamArrangement: Value: " & value & " is out of range (0-2)")
            End If
        End Set
    End Property


    Public Property Composite() As Boolean
        Get
            Return lComposite
        End Get
        Set(value As Boolean)
            If Not lComposite = value Then
                lComposite = value
                ' A Boolean that changed must previously have been the opposite, so Not value
                ' rebuilds the old value without a temporary. For example, setting Composite from
                ' True to False reports ("Composite section", "True", "False").
                RaiseEvent InputPropertyValueChanged("Composite section", Not value, value)
            End If
        End Set
    End Property

    Public Property SecondaryBeamContinuousOverSupport() As Boolean
        Get
            Return lSecondaryBeamContinuousOverSupport
        End Get
        Set(value As Boolean)
            If Not lSecondaryBeamContinuousOverSupport = value Then
                lSecondaryBeamContinuousOverSupport = value
                ' This uses the same Not value technique to report the old state.
                RaiseEvent InputPropertyValueChanged("Secondary beam is continuous over support", Not value, value)
            End If
        End Set
    End Property

    Public Property PrimaryEdgeBeamsSupportingCladding() As Boolean
        Get
            Return lPrimaryEdgeBeamsSupportingCladding
        End Get
        Set(value As Boolean)
            If Not lPrimaryEdgeBeamsSupportingCladding = value Then
                lPrimaryEdgeBeamsSupportingCladding = value
                ' The label reads "supported by" although the property name says
                ' "SupportingCladding". The label is only display text passed to the event.
                RaiseEvent InputPropertyValueChanged("Primary edge beams supported by cladding", Not value, value)
            End If
        End Set
    End Property
End Class
