<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextBoxReEnterDialog
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.RalderixLabel6 = New RalderixLabel()
        Me.RalderixLabel4 = New RalderixLabel()
        Me.RalderixLabel5 = New RalderixLabel()
        Me.RalderixLabel3 = New RalderixLabel()
        Me.RalderixLabel2 = New RalderixLabel()
        Me.RalderixLabel1 = New RalderixLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(258, 291)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(219, 45)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Enabled = False
        Me.OK_Button.Location = New System.Drawing.Point(4, 5)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 35)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(114, 5)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 35)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(17, 250)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(455, 26)
        Me.TextBox1.TabIndex = 6
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'RalderixLabel6
        '
        Me.RalderixLabel6.AutoSize = True
        Me.RalderixLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel6.Location = New System.Drawing.Point(258, 216)
        Me.RalderixLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel6.Name = "RalderixLabel6"
        Me.RalderixLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RalderixLabel6.Size = New System.Drawing.Size(19, 20)
        Me.RalderixLabel6.TabIndex = 5
        Me.RalderixLabel6.Text = "6"
        Me.RalderixLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RalderixLabel4
        '
        Me.RalderixLabel4.AutoSize = True
        Me.RalderixLabel4.Location = New System.Drawing.Point(13, 186)
        Me.RalderixLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel4.Name = "RalderixLabel4"
        Me.RalderixLabel4.Size = New System.Drawing.Size(161, 20)
        Me.RalderixLabel4.TabIndex = 2
        Me.RalderixLabel4.Text = "Min acceptable value:"
        '
        'RalderixLabel5
        '
        Me.RalderixLabel5.AutoSize = True
        Me.RalderixLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel5.Location = New System.Drawing.Point(258, 186)
        Me.RalderixLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel5.Name = "RalderixLabel5"
        Me.RalderixLabel5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RalderixLabel5.Size = New System.Drawing.Size(19, 20)
        Me.RalderixLabel5.TabIndex = 3
        Me.RalderixLabel5.Text = "1"
        Me.RalderixLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RalderixLabel3
        '
        Me.RalderixLabel3.AutoSize = True
        Me.RalderixLabel3.Location = New System.Drawing.Point(13, 216)
        Me.RalderixLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel3.Name = "RalderixLabel3"
        Me.RalderixLabel3.Size = New System.Drawing.Size(165, 20)
        Me.RalderixLabel3.TabIndex = 4
        Me.RalderixLabel3.Text = "Max acceptable value:"
        '
        'RalderixLabel2
        '
        Me.RalderixLabel2.Location = New System.Drawing.Point(13, 95)
        Me.RalderixLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel2.Name = "RalderixLabel2"
        Me.RalderixLabel2.Size = New System.Drawing.Size(468, 66)
        Me.RalderixLabel2.TabIndex = 1
        Me.RalderixLabel2.Text = "description"
        '
        'RalderixLabel1
        '
        Me.RalderixLabel1.Location = New System.Drawing.Point(13, 9)
        Me.RalderixLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel1.Name = "RalderixLabel1"
        Me.RalderixLabel1.Size = New System.Drawing.Size(468, 66)
        Me.RalderixLabel1.TabIndex = 0
        Me.RalderixLabel1.Text = "The value entered falls outside the required limits or is an invalid character.  " &
    "Please re-enter the value below or click cancel to revert to the existing value. "
        '
        'TextBoxReEnterDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 354)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.RalderixLabel6)
        Me.Controls.Add(Me.RalderixLabel4)
        Me.Controls.Add(Me.RalderixLabel5)
        Me.Controls.Add(Me.RalderixLabel3)
        Me.Controls.Add(Me.RalderixLabel2)
        Me.Controls.Add(Me.RalderixLabel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextBoxReEnterDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TextBoxReEnterDialog"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RalderixLabel1 As RalderixLabel
    Friend WithEvents RalderixLabel2 As RalderixLabel
    Friend WithEvents RalderixLabel3 As RalderixLabel
    Friend WithEvents RalderixLabel4 As RalderixLabel
    Friend WithEvents RalderixLabel5 As RalderixLabel
    Friend WithEvents RalderixLabel6 As RalderixLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
#End Region
End Class
