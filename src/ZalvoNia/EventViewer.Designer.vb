<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RalderixButton2 = New ZalvoNia.RalderixButton()
        Me.RalderixListBox1 = New ZalvoNia.RalderixListBox()
        Me.RalderixLabel2 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel1 = New ZalvoNia.RalderixLabel()
        Me.RalderixButton1 = New ZalvoNia.RalderixButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'RalderixButton2
        '
        Me.RalderixButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixButton2.Description = Nothing
        Me.RalderixButton2.Location = New System.Drawing.Point(550, 355)
        Me.RalderixButton2.Name = "RalderixButton2"
        Me.RalderixButton2.Size = New System.Drawing.Size(120, 29)
        Me.RalderixButton2.TabIndex = 4
        Me.RalderixButton2.Text = "Hide"
        Me.RalderixButton2.UseVisualStyleBackColor = True
        '
        'RalderixListBox1
        '
        Me.RalderixListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixListBox1.FormattingEnabled = True
        Me.RalderixListBox1.Location = New System.Drawing.Point(12, 12)
        Me.RalderixListBox1.Name = "RalderixListBox1"
        Me.RalderixListBox1.Size = New System.Drawing.Size(784, 329)
        Me.RalderixListBox1.TabIndex = 3
        '
        'RalderixLabel2
        '
        Me.RalderixLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel2.AutoSize = True
        Me.RalderixLabel2.Location = New System.Drawing.Point(134, 363)
        Me.RalderixLabel2.Name = "RalderixLabel2"
        Me.RalderixLabel2.Size = New System.Drawing.Size(13, 13)
        Me.RalderixLabel2.TabIndex = 2
        Me.RalderixLabel2.Text = "0"
        '
        'RalderixLabel1
        '
        Me.RalderixLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel1.AutoSize = True
        Me.RalderixLabel1.Location = New System.Drawing.Point(12, 363)
        Me.RalderixLabel1.Name = "RalderixLabel1"
        Me.RalderixLabel1.Size = New System.Drawing.Size(116, 13)
        Me.RalderixLabel1.TabIndex = 2
        Me.RalderixLabel1.Text = "No of events recorded:"
        '
        'RalderixButton1
        '
        Me.RalderixButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixButton1.Description = Nothing
        Me.RalderixButton1.Enabled = False
        Me.RalderixButton1.Location = New System.Drawing.Point(676, 355)
        Me.RalderixButton1.Name = "RalderixButton1"
        Me.RalderixButton1.Size = New System.Drawing.Size(120, 29)
        Me.RalderixButton1.TabIndex = 0
        Me.RalderixButton1.Text = "Save"
        Me.RalderixButton1.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "txt"
        Me.SaveFileDialog1.Filter = "txt files (*.txt)|*.txt|All files (*.*)|*.*"
        '
        'EventViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 396)
        Me.ControlBox = False
        Me.Controls.Add(Me.RalderixButton2)
        Me.Controls.Add(Me.RalderixListBox1)
        Me.Controls.Add(Me.RalderixLabel2)
        Me.Controls.Add(Me.RalderixLabel1)
        Me.Controls.Add(Me.RalderixButton1)
        Me.Name = "EventViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EventViewer"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RalderixLabel1 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixLabel2 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixButton1 As ZalvoNia.RalderixButton
    Friend WithEvents RalderixListBox1 As ZalvoNia.RalderixListBox
    Friend WithEvents RalderixButton2 As ZalvoNia.RalderixButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
