Imports System.Windows.Forms
Imports System.ComponentModel

Public Class ralderixTextbox
    Inherits TextBox
    Implements iDescription

    Sub New()
        MyBase.TextAlign = HorizontalAlignment.Right

        ' Both bounds start inclusive; the comparison setters fall back to these same operators
        ' for any unrecognised value, such as "=".
        mMinimumComparison = ">="
        mMaximumComparison = "<="
    End Sub

    Dim mMinimum As String
    Dim mMaximum As String
    Dim mMinTypical As String
    Dim mMaxTypical As String
    ''' <summary>
    ''' mValid holds the outcome of the last check; mValidAted only records that Validating has run,
    ''' since it is set true there regardless of the result.
    ''' </summary>
    Dim mValid As Boolean
    Dim mValidAted As Boolean

    Public Property Minimum() As String
        Get
            Return mMinimum
        End Get
        Set(ByVal value As String)
            ' An unparsable value is ignored and the old bound kept; a parsable one is stored as
            ' the given string, not in normalised form.
            If IsValidDouble(value) Then
                If mMinimum <> value Then
                    mMinimum = value
                    Me.Text = Me.Text
                End If
            End If
        End Set
    End Property

    Public Property Maximum() As String
        Get
            Return mMaximum
        End Get
        Set(ByVal value As String)
            If IsValidDouble(value) Then
                If mMaximum <> value Then
                    mMaximum = value
                    Me.Text = Me.Text
                End If
            End If
        End Set
    End Property

    Dim mMinimumComparison As String
    Dim mMaximumComparison As String

    Public Property MinimumComparison() As String
        Get
            Return mMinimumComparison
        End Get
        Set(ByVal value As String)
            If value = ">" Or value = ">=" Then
                mMinimumComparison = value
            Else
                mMinimumComparison = ">="
            End If
        End Set
    End Property


    Public Property MaximumComparison() As String
        Get
            Return mMaximumComparison
        End Get
        Set(ByVal value As String)
            If value = "<" Or value = "<=" Then
                mMaximumComparison = value
            Else
                mMaximumComparison = "<="
            End If
        End Set
    End Property

    Public Property TypicalMinimum() As String
        Get
            Return mMinTypical
        End Get
        Set(ByVal value As String)
            If IsValidDouble(value) Then
                If mMinTypical <> value Then
                    mMinTypical = value
                    Me.Text = Me.Text
                End If
            End If
        End Set
    End Property

    Public Property TypicalMaximum() As String
        Get
            Return mMaxTypical
        End Get
        Set(ByVal value As String)
            If IsValidDouble(value) Then
                If mMaxTypical <> value Then
                    mMaxTypical = value
                    Me.Text = Me.Text
                End If
            End If
        End Set
    End Property

    Public Property Valid() As Boolean
        Get
            Return mValid
        End Get
        Set(ByVal value As Boolean)
            mValid = value
        End Set
    End Property

    Public Property ControlValidated() As Boolean
        Get
            Return mValidAted
        End Get
        Set(ByVal value As Boolean)
            mValidAted = value
        End Set
    End Property

    Private Function IsValidDouble(ByVal value As String) As Boolean
        Try
            value = CStr(Convert.ToDouble(value))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub ralderixTextbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub ralderixTextbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Select Case e.KeyChar
            ' Keys.Enter and Keys.Return share code 13; these keys run the check directly with a
            ' throwaway CancelEventArgs whose Cancel flag is never read.
            Case ChrW(Keys.Tab), ChrW(Keys.Enter), ChrW(Keys.LineFeed), ChrW(Keys.Return)
                ralderixTextbox_Validating(Me, New CancelEventArgs())
        End Select
    End Sub
    Private Sub ralderixTextbox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        RaiseEvent ILostFocus(Me.Name)
    End Sub


    Private Sub ralderixTextbox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        RaiseEvent IGotFocus(Me)
    End Sub

    Private Sub ralderixTextbox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' Hovering out keeps the hint while the box still has keyboard focus; Leave raises the
        ' lost-focus event in that case.
        If Not Me.Focused Then
            RaiseEvent ILostFocus(Me.Name)
        End If
    End Sub

    Private Sub ralderixTextbox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        Dim passMin As Boolean = True
        Dim passMax As Boolean = True

        ' Non-numeric text skips the block below, leaving mValid False.
        mValid = False
        mValidAted = True

        If IsValidDouble(MyBase.Text) Then
            Dim val As Double = Convert.ToDouble(MyBase.Text)
            If mMinimumComparison = ">" Then
                ' An unset bound string converts to 0. Example: TypicalMinimum "0", TypicalMaximum
                ' "10", operators ">" and "<=": text "0" fails the minimum, "10" passes, "10.5"
                ' fails the maximum.
                If val <= Convert.ToDouble(TypicalMinimum) Then passMin = False
            Else
                If val < Convert.ToDouble(TypicalMinimum) Then
                    passMin = False
                End If
            End If

            If passMin Then
                If mMaximumComparison = "<" Then
                    If val >= Convert.ToDouble(TypicalMaximum) Then passMax = False
                Else
                    If val > Convert.ToDouble(TypicalMaximum) Then passMax = False
                End If
            End If

            ' e.Cancel is never set, so focus can move on even when the value fails.
            If passMin And passMax Then mValid = True
        End If
    End Sub

    Public Sub DisplayErrorDialog()
        ' Valid is set before the dialog opens; on OK the entered value replaces the text and a
        ' Tab keystroke moves focus onward, otherwise the text reverts to the last accepted value.
        If Not mValid Then
            Me.Valid = True
            Dim tbREnter As New TextBoxReEnterDialog(Me)
            If tbREnter.ShowDialog = DialogResult.OK Then
                Me.Text = tbREnter.Value
                My.Computer.Keyboard.SendKeys("{TAB}")
            Else
                Me.Text = mLastValid
            End If
        End If
        ' Runs on every path, so the text standing after this call, including an unchecked value
        ' from the dialog, becomes the next rollback value.
        mLastValid = Me.Text
    End Sub


    Dim mDescription As String
    Property Description() As String Implements iDescription.Description
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Dim mLastValid As String
    ''' <summary>
    ''' Shares mLastValid with DisplayErrorDialog, so setting it seeds the value a cancelled
    ''' re-entry reverts to.
    ''' </summary>
    Property DefaultValue() As String
        Get
            Return mLastValid
        End Get
        Set(ByVal Value As String)
            mLastValid = Value
        End Set
    End Property


    ''' <summary>
    ''' IGotFocus passes the box itself ByRef, matching MessageHandler's handler; ILostFocus passes
    ''' only the Name, which that listener compares with the last focused control.
    ''' </summary>
    Event IGotFocus(ByRef sender As ralderixTextbox)
    Event ILostFocus(ByVal name As String) Implements iDescription.ILostFocus
End Class
