Friend Class TextBoxReEnterDialog

    Dim txtbox As ralderixTextbox 'The textbox we're re-using


    ' This call is required by the Windows Form Designer.
    Private Sub New()
        InitializeComponent()


    End Sub

    Public Sub New(ByRef textBox As ralderixTextbox)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        txtbox = textBox


        If txtbox.ReadOnly = True Then

            Cancel_Button.PerformClick()

        End If


    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Value is set only here, so after Cancel it stays Nothing.
        mValue = TextBox1.Text

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
    End Sub

    Private Sub TextBoxReEnterDialog_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' KeyPreview lets Enter reach the form from the text box. PerformClick does nothing while
        ' OK is disabled, so Enter only accepts a value within the limits.
        If e.KeyChar = Chr(Keys.Enter) Then

            OK_Button.PerformClick()

        End If

    End Sub

    Private Sub TextBoxReEnterDialog_Load(sender As Object, e As EventArgs) Handles Me.Load

        Dim moreSpace As Boolean = False

        ' A read-only text box takes no new value, so the dialog closes as cancelled.
        If txtbox.ReadOnly = True Then

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

            Exit Sub

        End If


        Me.Text = My.Application.Info.Title & " ver. " & My.Application.Info.Version.ToString & ", Error message - Input value"

        Me.RalderixLabel2.Text = txtbox.Description
        Me.RalderixLabel5.Text = txtbox.Minimum
        Me.RalderixLabel6.Text = txtbox.Maximum

        If txtbox.MinimumComparison = ">" Then

            Me.RalderixLabel4.Text = "Min acceptable value should be greater than:"
            moreSpace = True

        End If

        If txtbox.MaximumComparison = "<" Then

            Me.RalderixLabel3.Text = "Max acceptable value should be less than:"
            moreSpace = True

        End If

        ' The longer captions would overlap the limit values at their designer position.
        If moreSpace Then

            Me.RalderixLabel5.Left = 360
            Me.RalderixLabel6.Left = 360

        End If

    End Sub

    'Function for form black box validation of input, we don't necessarily know the attributes of the textbox like minimum, maximum and description.



    '''<summary>
    '''Checks for value input in textBox1 to confirm it is within the min and max range, and sets the OK_Button.Enabled accordingly.
    '''</summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

        Dim boolMinGood As Boolean = True
        Dim boolMaxGood As Boolean = True
        Dim MinimumChecked As Double
        Dim MaximumChecked As Double
        Dim ValueChecked As Double


        ' Converting before this check would throw on empty or non-numeric text, so an empty box
        ' also leaves OK disabled.
        If Not IsValidDouble(CType(sender.Text, String)) Then

            OK_Button.Enabled = False

            Exit Sub

        End If

        ValueChecked = Convert.ToDouble(sender.Text)
        ' The limits are parsed on every keystroke, so Minimum and Maximum must hold numeric text.
        MinimumChecked = Convert.ToDouble(txtbox.Minimum)
        MaximumChecked = Convert.ToDouble(txtbox.Maximum)


        If txtbox.MinimumComparison = ">" Then


            ' A ">" comparison makes the minimum exclusive: with a minimum of 1, typing 1 disables
            ' OK but 1.001 enables it. Any other comparison string is inclusive.
            If ValueChecked <= MinimumChecked Then

                boolMinGood = False

            End If

        Else

            If ValueChecked < MinimumChecked Then

                boolMinGood = False

            End If

        End If


        If txtbox.MaximumComparison = "<" Then

            ' A "<" comparison makes the maximum exclusive in the same way; any other comparison
            ' string lets the maximum itself pass.
            If ValueChecked >= MaximumChecked Then

                boolMaxGood = False

            End If

        Else

            If ValueChecked > MaximumChecked Then

                boolMaxGood = False

            End If


        End If

        If boolMinGood And boolMaxGood Then

            OK_Button.Enabled = True

        Else

            OK_Button.Enabled = False

        End If

    End Sub


    ''' <summary>
    ''' Checks the entered value in each text box to ensure it converts properly to a double type.
    ''' </summary>
    Private Function IsValidDouble(ByVal value As String) As Boolean

        Try
            value = Convert.ToDouble(value)
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Friend ReadOnly Property Value As String
        Get
            Return mValue
        End Get
    End Property

    Private mValue As String
End Class
