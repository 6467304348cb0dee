' A Label that shows context hints for input controls on a form. ActivateHinter walks the form's
' whole control tree and, for each control whose lowercased type name equals one of four fixed
' strings, subscribes to its IGotFocus and ILostFocus events. A got-focus handler records the
' control's name and writes a multi-line hint from its Description, plus an item list or numeric
' ranges where the control has them. A lost-focus event clears the label only when it comes from
' that recorded control. Calling ActivateHinter twice subscribes every handler twice.
Imports System.Windows.Forms

Public Class MessageHandler
    Inherits Label

    ''' <summary>
    ''' Name of the control whose hint is on display, written on every got-focus, so a lost-focus
    ''' arriving after another control has shown its hint does not wipe it.
    ''' </summary>
    Private mFocusedControl As String

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Refresh repaints immediately rather than waiting for the next paint cycle.
    ''' </summary>
    Sub ShowMessage(ByVal Str As String)
        Me.Text = Str
        Me.Refresh()
    End Sub

    Sub ActivateHinter(ByRef iForm As Form)
        ' Only the form's direct children are handled here; nested containers such as panels are
        ' descended into through SubActivateHinter.
        For Each con As Control In iForm.Controls
            AssignControlOfControl(con)
            If con.Controls.Count <> 0 Then
                SubActivateHinter(con)
            End If
        Next
    End Sub

    Private Sub SubActivateHinter(ByVal co As Control)
        For Each c As Control In co.Controls
            AssignControlOfControl(c)
            If c.Controls.Count <> 0 Then
                SubActivateHinter(c)
            End If
        Next
    End Sub

    Private Sub AssignControlOfControl(ByVal contr As Control)
        ' The lowercased runtime type name picks the cast and the got-focus handler; a control
        ' matching no case gets no handlers.
        Select Case contr.GetType.Name.ToLower
            Case "jxzcheckbox"
                Dim checkbx As RalderixCheckBox = CType(contr, RalderixCheckBox)
                AddHandler checkbx.IGotFocus, AddressOf HandleRalderixCheckBox
                AddHandler checkbx.ILostFocus, AddressOf ControlLostFocus

            Case "jxzcombobox"
                Dim combo As RalderixComboBox = CType(contr, RalderixComboBox)
                AddHandler combo.IGotFocus, AddressOf HandleRalderixComboBox
                AddHandler combo.ILostFocus, AddressOf ControlLostFocus

            Case "jxztextbox"
                Dim textbx As ralderixTextbox = CType(contr, ralderixTextbox)
                AddHandler textbx.IGotFocus, AddressOf HandleRalderixTextBox
                AddHandler textbx.ILostFocus, AddressOf ControlLostFocus

            Case "jxzradiobutton"
                Dim radiob As RalderixRadioButton = CType(contr, RalderixRadioButton)
                AddHandler radiob.IGotFocus, AddressOf HandleRalderixRadioButton
                AddHandler radiob.ILostFocus, AddressOf ControlLostFocus
        End Select
    End Sub

    Private Sub ControlLostFocus(ByVal name As String)
        If (name = mFocusedControl) Then
            Me.Text = ""
            Me.Refresh()
        End If
    End Sub

    Private Sub ControlGotFocus(ByVal contro As Control)
        mFocusedControl = contro.Name
    End Sub

    Private Sub HandleRalderixCheckBox(ByVal sender As RalderixCheckBox)
        ControlGotFocus(sender)
        Dim Str As String = "Hint for this control:" & Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + sender.Description
        ShowMessage(Str)
    End Sub

    Private Sub HandleRalderixComboBox(ByVal sender As RalderixComboBox)
        ControlGotFocus(sender)
        Dim Str As String = "Hint for this control:" & Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + sender.Description
        Str = Str + Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + "You can select from:" & Chr(13) + Chr(10)
        ' Example: Description "Unit" with items "mm" and "in" yields the lines header, blank,
        ' "Unit", blank, "You can select from:", "mm", "in", each ending in CR LF.
        For i As Integer = 0 To sender.Items.Count - 1
            Str = Str & (sender.Items(i) & Chr(13) + Chr(10))
        Next
        ShowMessage(Str)
    End Sub

    Private Sub HandleRalderixTextBox(ByRef sender As ralderixTextbox)
        ControlGotFocus(sender)
        Dim Str As String = "Hint for this control:" & Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + sender.Description
        Str = Str + Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + "Typical values:" & Chr(13) + Chr(10)
        Str = Str + "From " & sender.TypicalMinimum & " to " & sender.TypicalMaximum + Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + "Limiting values:" & Chr(13) + Chr(10)
        Str = Str + "From " & sender.Minimum & " to " & sender.Maximum + Chr(13) + Chr(10)
        ShowMessage(Str)
    End Sub

    Private Sub HandleRalderixRadioButton(ByVal sender As RalderixRadioButton)
        ControlGotFocus(sender)
        Dim Str As String = "Hint for this control:" & Chr(13) + Chr(10)
        Str = Str + Chr(13) + Chr(10)
        Str = Str + sender.Description
        ShowMessage(Str)
    End Sub


End Class
