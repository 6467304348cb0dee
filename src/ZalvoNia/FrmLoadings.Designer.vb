<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLoadings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmLoadings))
        Me.RalderixLabel6 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel5 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel4 = New ZalvoNia.RalderixLabel()
        Me.RalderixTextbox3 = New ZalvoNia.ralderixTextbox()
        Me.RalderixTextbox2 = New ZalvoNia.ralderixTextbox()
        Me.RalderixTextbox1 = New ZalvoNia.ralderixTextbox()
        Me.RalderixLabel3 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel2 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel1 = New ZalvoNia.RalderixLabel()
        Me.RalderixButton2 = New ZalvoNia.RalderixButton()
        Me.RalderixButton1 = New ZalvoNia.RalderixButton()
        Me.SuspendLayout()
        '
        'RalderixLabel6
        '
        Me.RalderixLabel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel6.AutoSize = True
        Me.RalderixLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel6.Location = New System.Drawing.Point(309, 62)
        Me.RalderixLabel6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RalderixLabel6.Name = "RalderixLabel6"
        Me.RalderixLabel6.Size = New System.Drawing.Size(43, 15)
        Me.RalderixLabel6.TabIndex = 8
        Me.RalderixLabel6.Text = "kN/m2"
        '
        'RalderixLabel5
        '
        Me.RalderixLabel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel5.AutoSize = True
        Me.RalderixLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel5.Location = New System.Drawing.Point(309, 36)
        Me.RalderixLabel5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RalderixLabel5.Name = "RalderixLabel5"
        Me.RalderixLabel5.Size = New System.Drawing.Size(43, 15)
        Me.RalderixLabel5.TabIndex = 5
        Me.RalderixLabel5.Text = "kN/m2"
        '
        'RalderixLabel4
        '
        Me.RalderixLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel4.AutoSize = True
        Me.RalderixLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel4.Location = New System.Drawing.Point(309, 10)
        Me.RalderixLabel4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RalderixLabel4.Name = "RalderixLabel4"
        Me.RalderixLabel4.Size = New System.Drawing.Size(43, 15)
        Me.RalderixLabel4.TabIndex = 2
        Me.RalderixLabel4.Text = "kN/m2"
        '
        'RalderixTextbox3
        '
        Me.RalderixTextbox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixTextbox3.ControlValidated = False
        Me.RalderixTextbox3.DefaultValue = "0"
        Me.RalderixTextbox3.Description = "Imposed load due to partitions in kN/m2"
        Me.RalderixTextbox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox3.Location = New System.Drawing.Point(229, 60)
        Me.RalderixTextbox3.Margin = New System.Windows.Forms.Padding(2)
        Me.RalderixTextbox3.Maximum = "99"
        Me.RalderixTextbox3.MaximumComparison = "<="
        Me.RalderixTextbox3.Minimum = "0"
        Me.RalderixTextbox3.MinimumComparison = ">="
        Me.RalderixTextbox3.Name = "RalderixTextbox3"
        Me.RalderixTextbox3.Size = New System.Drawing.Size(76, 21)
        Me.RalderixTextbox3.TabIndex = 7
        Me.RalderixTextbox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox3.TypicalMaximum = "99"
        Me.RalderixTextbox3.TypicalMinimum = "0"
        Me.RalderixTextbox3.Valid = False
        '
        'RalderixTextbox2
        '
        Me.RalderixTextbox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixTextbox2.ControlValidated = False
        Me.RalderixTextbox2.DefaultValue = "0"
        Me.RalderixTextbox2.Description = Nothing
        Me.RalderixTextbox2.Location = New System.Drawing.Point(229, 34)
        Me.RalderixTextbox2.Margin = New System.Windows.Forms.Padding(2)
        Me.RalderixTextbox2.Maximum = "99"
        Me.RalderixTextbox2.MaximumComparison = "<="
        Me.RalderixTextbox2.Minimum = "0"
        Me.RalderixTextbox2.MinimumComparison = ">="
        Me.RalderixTextbox2.Name = "RalderixTextbox2"
        Me.RalderixTextbox2.Size = New System.Drawing.Size(76, 21)
        Me.RalderixTextbox2.TabIndex = 4
        Me.RalderixTextbox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox2.TypicalMaximum = "99"
        Me.RalderixTextbox2.TypicalMinimum = "0"
        Me.RalderixTextbox2.Valid = False
        '
        'RalderixTextbox1
        '
        Me.RalderixTextbox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixTextbox1.ControlValidated = False
        Me.RalderixTextbox1.DefaultValue = "0"
        Me.RalderixTextbox1.Description = Nothing
        Me.RalderixTextbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox1.Location = New System.Drawing.Point(229, 8)
        Me.RalderixTextbox1.Margin = New System.Windows.Forms.Padding(2)
        Me.RalderixTextbox1.Maximum = "99"
        Me.RalderixTextbox1.MaximumComparison = "<="
        Me.RalderixTextbox1.Minimum = "0"
        Me.RalderixTextbox1.MinimumComparison = ">="
        Me.RalderixTextbox1.Name = "RalderixTextbox1"
        Me.RalderixTextbox1.Size = New System.Drawing.Size(76, 21)
        Me.RalderixTextbox1.TabIndex = 1
        Me.RalderixTextbox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox1.TypicalMaximum = "99"
        Me.RalderixTextbox1.TypicalMinimum = "0"
        Me.RalderixTextbox1.Valid = False
        '
        'RalderixLabel3
        '
        Me.RalderixLabel3.AutoSize = True
        Me.RalderixLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel3.Location = New System.Drawing.Point(9, 63)
        Me.RalderixLabel3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RalderixLabel3.Name = "RalderixLabel3"
        Me.RalderixLabel3.Size = New System.Drawing.Size(152, 15)
        Me.RalderixLabel3.TabIndex = 6
        Me.RalderixLabel3.Text = "Imposed Loads, Partitions:"
        '
        'RalderixLabel2
        '
        Me.RalderixLabel2.AutoSize = True
        Me.RalderixLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel2.Location = New System.Drawing.Point(9, 37)
        Me.RalderixLabel2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RalderixLabel2.Name = "RalderixLabel2"
        Me.RalderixLabel2.Size = New System.Drawing.Size(157, 15)
        Me.RalderixLabel2.TabIndex = 3
        Me.RalderixLabel2.Text = "Imposed Load, Occupation:"
        '
        'RalderixLabel1
        '
        Me.RalderixLabel1.AutoSize = True
        Me.RalderixLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel1.Location = New System.Drawing.Point(9, 11)
        Me.RalderixLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RalderixLabel1.Name = "RalderixLabel1"
        Me.RalderixLabel1.Size = New System.Drawing.Size(179, 15)
        Me.RalderixLabel1.TabIndex = 0
        Me.RalderixLabel1.Text = "Ceilings, Services and Finishes:"
        '
        'RalderixButton2
        '
        Me.RalderixButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixButton2.CausesValidation = False
        Me.RalderixButton2.Description = Nothing
        Me.RalderixButton2.Location = New System.Drawing.Point(277, 95)
        Me.RalderixButton2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RalderixButton2.Name = "RalderixButton2"
        Me.RalderixButton2.Size = New System.Drawing.Size(84, 26)
        Me.RalderixButton2.TabIndex = 10
        Me.RalderixButton2.Text = "Cancel"
        Me.RalderixButton2.UseVisualStyleBackColor = True
        '
        'RalderixButton1
        '
        Me.RalderixButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixButton1.Description = Nothing
        Me.RalderixButton1.Location = New System.Drawing.Point(187, 95)
        Me.RalderixButton1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.RalderixButton1.Name = "RalderixButton1"
        Me.RalderixButton1.Size = New System.Drawing.Size(84, 26)
        Me.RalderixButton1.TabIndex = 9
        Me.RalderixButton1.Text = "OK"
        Me.RalderixButton1.UseVisualStyleBackColor = True
        '
        'FrmLoadings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 124)
        Me.Controls.Add(Me.RalderixLabel6)
        Me.Controls.Add(Me.RalderixLabel5)
        Me.Controls.Add(Me.RalderixLabel4)
        Me.Controls.Add(Me.RalderixTextbox3)
        Me.Controls.Add(Me.RalderixTextbox2)
        Me.Controls.Add(Me.RalderixTextbox1)
        Me.Controls.Add(Me.RalderixLabel3)
        Me.Controls.Add(Me.RalderixLabel2)
        Me.Controls.Add(Me.RalderixLabel1)
        Me.Controls.Add(Me.RalderixButton2)
        Me.Controls.Add(Me.RalderixButton1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLoadings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dalrezo Cell-Vibe - Floor Loads Details"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RalderixButton1 As ZalvoNia.RalderixButton
    Friend WithEvents RalderixButton2 As ZalvoNia.RalderixButton
    Friend WithEvents RalderixLabel1 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixLabel2 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixLabel3 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixTextbox1 As ZalvoNia.ralderixTextbox
    Friend WithEvents RalderixTextbox2 As ZalvoNia.ralderixTextbox
    Friend WithEvents RalderixTextbox3 As ZalvoNia.ralderixTextbox
    Friend WithEvents RalderixLabel4 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixLabel5 As ZalvoNia.RalderixLabel
    Friend WithEvents RalderixLabel6 As ZalvoNia.RalderixLabel
End Class
