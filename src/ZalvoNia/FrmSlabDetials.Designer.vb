<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSlabDetials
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSlabDetials))
        Me.RalderixRadioButton2 = New ZalvoNia.RalderixRadioButton()
        Me.RalderixRadioButton1 = New ZalvoNia.RalderixRadioButton()
        Me.RalderixCheckBox1 = New ZalvoNia.RalderixCheckBox()
        Me.RalderixTextbox2 = New ZalvoNia.ralderixTextbox()
        Me.RalderixLabel4 = New ZalvoNia.RalderixLabel()
        Me.RalderixTextbox1 = New ZalvoNia.ralderixTextbox()
        Me.RalderixLabel2 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel9 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel7 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel6 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel1 = New ZalvoNia.RalderixLabel()
        Me.RalderixTabControl1 = New ZalvoNia.RalderixTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.RalderixComboBox1 = New ZalvoNia.RalderixComboBox()
        Me.RalderixLabel3 = New ZalvoNia.RalderixLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PlankWeight = New ZalvoNia.ralderixTextbox()
        Me.PlankWeightUnit = New ZalvoNia.RalderixLabel()
        Me.PlankWeightLabel = New ZalvoNia.RalderixLabel()
        Me.PlankThickness = New ZalvoNia.ralderixTextbox()
        Me.PlankThicknessUnit = New ZalvoNia.RalderixLabel()
        Me.PlankThicknessLabel = New ZalvoNia.RalderixLabel()
        Me.RalderixRadioButton4 = New ZalvoNia.RalderixRadioButton()
        Me.RalderixRadioButton3 = New ZalvoNia.RalderixRadioButton()
        Me.RalderixLabel5 = New ZalvoNia.RalderixLabel()
        Me.RalderixButton2 = New ZalvoNia.RalderixButton()
        Me.RalderixButton1 = New ZalvoNia.RalderixButton()
        Me.RalderixLabel8 = New ZalvoNia.RalderixLabel()
        Me.RalderixTabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'RalderixRadioButton2
        '
        Me.RalderixRadioButton2.AutoSize = True
        Me.RalderixRadioButton2.Description = Nothing
        Me.RalderixRadioButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixRadioButton2.Location = New System.Drawing.Point(257, 235)
        Me.RalderixRadioButton2.Name = "RalderixRadioButton2"
        Me.RalderixRadioButton2.Size = New System.Drawing.Size(88, 19)
        Me.RalderixRadioButton2.TabIndex = 2
        Me.RalderixRadioButton2.TabStop = True
        Me.RalderixRadioButton2.Text = "Lightweight"
        Me.RalderixRadioButton2.UseVisualStyleBackColor = True
        '
        'RalderixRadioButton1
        '
        Me.RalderixRadioButton1.AutoSize = True
        Me.RalderixRadioButton1.Description = Nothing
        Me.RalderixRadioButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixRadioButton1.Location = New System.Drawing.Point(26, 235)
        Me.RalderixRadioButton1.Name = "RalderixRadioButton1"
        Me.RalderixRadioButton1.Size = New System.Drawing.Size(66, 19)
        Me.RalderixRadioButton1.TabIndex = 1
        Me.RalderixRadioButton1.TabStop = True
        Me.RalderixRadioButton1.Text = "Normal"
        Me.RalderixRadioButton1.UseVisualStyleBackColor = True
        '
        'RalderixCheckBox1
        '
        Me.RalderixCheckBox1.AutoSize = True
        Me.RalderixCheckBox1.Description = Nothing
        Me.RalderixCheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixCheckBox1.Location = New System.Drawing.Point(26, 304)
        Me.RalderixCheckBox1.Name = "RalderixCheckBox1"
        Me.RalderixCheckBox1.Size = New System.Drawing.Size(170, 19)
        Me.RalderixCheckBox1.TabIndex = 2
        Me.RalderixCheckBox1.Text = "Calculate dynamic inertia?"
        Me.RalderixCheckBox1.UseVisualStyleBackColor = True
        '
        'RalderixTextbox2
        '
        Me.RalderixTextbox2.ControlValidated = False
        Me.RalderixTextbox2.DefaultValue = "0"
        Me.RalderixTextbox2.Description = "Dynamic inertia in mm^4."
        Me.RalderixTextbox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox2.Location = New System.Drawing.Point(257, 302)
        Me.RalderixTextbox2.Maximum = "999999"
        Me.RalderixTextbox2.MaximumComparison = "<="
        Me.RalderixTextbox2.Minimum = "0"
        Me.RalderixTextbox2.MinimumComparison = ">="
        Me.RalderixTextbox2.Name = "RalderixTextbox2"
        Me.RalderixTextbox2.Size = New System.Drawing.Size(108, 21)
        Me.RalderixTextbox2.TabIndex = 3
        Me.RalderixTextbox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox2.TypicalMaximum = "999999"
        Me.RalderixTextbox2.TypicalMinimum = "0"
        Me.RalderixTextbox2.Valid = False
        '
        'RalderixLabel4
        '
        Me.RalderixLabel4.AutoSize = True
        Me.RalderixLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel4.Location = New System.Drawing.Point(22, 212)
        Me.RalderixLabel4.Name = "RalderixLabel4"
        Me.RalderixLabel4.Size = New System.Drawing.Size(84, 15)
        Me.RalderixLabel4.TabIndex = 2
        Me.RalderixLabel4.Text = "Concrete type:"
        '
        'RalderixTextbox1
        '
        Me.RalderixTextbox1.ControlValidated = False
        Me.RalderixTextbox1.DefaultValue = "130"
        Me.RalderixTextbox1.Description = "Depth of slab in mm."
        Me.RalderixTextbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox1.Location = New System.Drawing.Point(257, 272)
        Me.RalderixTextbox1.Maximum = "600"
        Me.RalderixTextbox1.MaximumComparison = "<="
        Me.RalderixTextbox1.Minimum = "100"
        Me.RalderixTextbox1.MinimumComparison = ">="
        Me.RalderixTextbox1.Name = "RalderixTextbox1"
        Me.RalderixTextbox1.Size = New System.Drawing.Size(108, 21)
        Me.RalderixTextbox1.TabIndex = 1
        Me.RalderixTextbox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox1.TypicalMaximum = "600"
        Me.RalderixTextbox1.TypicalMinimum = "100"
        Me.RalderixTextbox1.Valid = False
        '
        'RalderixLabel2
        '
        Me.RalderixLabel2.AutoSize = True
        Me.RalderixLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel2.Location = New System.Drawing.Point(253, 9)
        Me.RalderixLabel2.Name = "RalderixLabel2"
        Me.RalderixLabel2.Size = New System.Drawing.Size(131, 15)
        Me.RalderixLabel2.TabIndex = 1
        Me.RalderixLabel2.Text = "Composite Metal Deck"
        '
        'RalderixLabel9
        '
        Me.RalderixLabel9.AutoSize = True
        Me.RalderixLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel9.Location = New System.Drawing.Point(371, 305)
        Me.RalderixLabel9.Name = "RalderixLabel9"
        Me.RalderixLabel9.Size = New System.Drawing.Size(37, 15)
        Me.RalderixLabel9.TabIndex = 8
        Me.RalderixLabel9.Text = "cm^4"
        '
        'RalderixLabel7
        '
        Me.RalderixLabel7.AutoSize = True
        Me.RalderixLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel7.Location = New System.Drawing.Point(371, 275)
        Me.RalderixLabel7.Name = "RalderixLabel7"
        Me.RalderixLabel7.Size = New System.Drawing.Size(29, 15)
        Me.RalderixLabel7.TabIndex = 5
        Me.RalderixLabel7.Text = "mm"
        '
        'RalderixLabel6
        '
        Me.RalderixLabel6.AutoSize = True
        Me.RalderixLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel6.Location = New System.Drawing.Point(22, 275)
        Me.RalderixLabel6.Name = "RalderixLabel6"
        Me.RalderixLabel6.Size = New System.Drawing.Size(108, 15)
        Me.RalderixLabel6.TabIndex = 3
        Me.RalderixLabel6.Text = "Overall slab depth:"
        '
        'RalderixLabel1
        '
        Me.RalderixLabel1.AutoSize = True
        Me.RalderixLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel1.Location = New System.Drawing.Point(22, 9)
        Me.RalderixLabel1.Name = "RalderixLabel1"
        Me.RalderixLabel1.Size = New System.Drawing.Size(60, 15)
        Me.RalderixLabel1.TabIndex = 0
        Me.RalderixLabel1.Text = "Slab type:"
        '
        'RalderixTabControl1
        '
        Me.RalderixTabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixTabControl1.Controls.Add(Me.TabPage1)
        Me.RalderixTabControl1.Controls.Add(Me.TabPage2)
        Me.RalderixTabControl1.Description = Nothing
        Me.RalderixTabControl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTabControl1.Location = New System.Drawing.Point(12, 42)
        Me.RalderixTabControl1.Name = "RalderixTabControl1"
        Me.RalderixTabControl1.SelectedIndex = 0
        Me.RalderixTabControl1.Size = New System.Drawing.Size(447, 164)
        Me.RalderixTabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.RalderixComboBox1)
        Me.TabPage1.Controls.Add(Me.RalderixLabel3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(439, 136)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Composite Metal Deck"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'RalderixComboBox1
        '
        Me.RalderixComboBox1.Description = Nothing
        Me.RalderixComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox1.FormattingEnabled = True
        Me.RalderixComboBox1.Location = New System.Drawing.Point(197, 6)
        Me.RalderixComboBox1.Name = "RalderixComboBox1"
        Me.RalderixComboBox1.Size = New System.Drawing.Size(188, 23)
        Me.RalderixComboBox1.TabIndex = 0
        '
        'RalderixLabel3
        '
        Me.RalderixLabel3.AutoSize = True
        Me.RalderixLabel3.Location = New System.Drawing.Point(6, 9)
        Me.RalderixLabel3.Name = "RalderixLabel3"
        Me.RalderixLabel3.Size = New System.Drawing.Size(70, 15)
        Me.RalderixLabel3.TabIndex = 0
        Me.RalderixLabel3.Text = "Profile type:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PlankWeight)
        Me.TabPage2.Controls.Add(Me.PlankWeightUnit)
        Me.TabPage2.Controls.Add(Me.PlankWeightLabel)
        Me.TabPage2.Controls.Add(Me.PlankThickness)
        Me.TabPage2.Controls.Add(Me.PlankThicknessUnit)
        Me.TabPage2.Controls.Add(Me.PlankThicknessLabel)
        Me.TabPage2.Controls.Add(Me.RalderixRadioButton4)
        Me.TabPage2.Controls.Add(Me.RalderixRadioButton3)
        Me.TabPage2.Controls.Add(Me.RalderixLabel5)
        Me.TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(439, 136)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Concrete"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PlankWeight
        '
        Me.PlankWeight.ControlValidated = False
        Me.PlankWeight.DefaultValue = "1.8"
        Me.PlankWeight.Description = "Plank weight in kN/m^2"
        Me.PlankWeight.Enabled = False
        Me.PlankWeight.Location = New System.Drawing.Point(241, 98)
        Me.PlankWeight.Maximum = "10"
        Me.PlankWeight.MaximumComparison = "<="
        Me.PlankWeight.Minimum = "0"
        Me.PlankWeight.MinimumComparison = ">="
        Me.PlankWeight.Name = "PlankWeight"
        Me.PlankWeight.Size = New System.Drawing.Size(108, 21)
        Me.PlankWeight.TabIndex = 3
        Me.PlankWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlankWeight.TypicalMaximum = "10"
        Me.PlankWeight.TypicalMinimum = "0"
        Me.PlankWeight.Valid = False
        '
        'PlankWeightUnit
        '
        Me.PlankWeightUnit.AutoSize = True
        Me.PlankWeightUnit.Location = New System.Drawing.Point(355, 101)
        Me.PlankWeightUnit.Name = "PlankWeightUnit"
        Me.PlankWeightUnit.Size = New System.Drawing.Size(49, 15)
        Me.PlankWeightUnit.TabIndex = 11
        Me.PlankWeightUnit.Text = "kN/m^2"
        '
        'PlankWeightLabel
        '
        Me.PlankWeightLabel.AutoSize = True
        Me.PlankWeightLabel.Location = New System.Drawing.Point(6, 101)
        Me.PlankWeightLabel.Name = "PlankWeightLabel"
        Me.PlankWeightLabel.Size = New System.Drawing.Size(80, 15)
        Me.PlankWeightLabel.TabIndex = 9
        Me.PlankWeightLabel.Text = "Plank weight:"
        '
        'PlankThickness
        '
        Me.PlankThickness.ControlValidated = True
        Me.PlankThickness.DefaultValue = "75"
        Me.PlankThickness.Description = "Plank thickness in mm."
        Me.PlankThickness.Enabled = False
        Me.PlankThickness.Location = New System.Drawing.Point(241, 66)
        Me.PlankThickness.Maximum = "500"
        Me.PlankThickness.MaximumComparison = "<="
        Me.PlankThickness.Minimum = "75"
        Me.PlankThickness.MinimumComparison = ">="
        Me.PlankThickness.Name = "PlankThickness"
        Me.PlankThickness.Size = New System.Drawing.Size(108, 21)
        Me.PlankThickness.TabIndex = 2
        Me.PlankThickness.Text = "75"
        Me.PlankThickness.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.PlankThickness.TypicalMaximum = "500"
        Me.PlankThickness.TypicalMinimum = "75"
        Me.PlankThickness.Valid = True
        '
        'PlankThicknessUnit
        '
        Me.PlankThicknessUnit.AutoSize = True
        Me.PlankThicknessUnit.Location = New System.Drawing.Point(355, 69)
        Me.PlankThicknessUnit.Name = "PlankThicknessUnit"
        Me.PlankThicknessUnit.Size = New System.Drawing.Size(29, 15)
        Me.PlankThicknessUnit.TabIndex = 8
        Me.PlankThicknessUnit.Text = "mm"
        '
        'PlankThicknessLabel
        '
        Me.PlankThicknessLabel.AutoSize = True
        Me.PlankThicknessLabel.Location = New System.Drawing.Point(6, 69)
        Me.PlankThicknessLabel.Name = "PlankThicknessLabel"
        Me.PlankThicknessLabel.Size = New System.Drawing.Size(95, 15)
        Me.PlankThicknessLabel.TabIndex = 6
        Me.PlankThicknessLabel.Text = "Plank thickness:"
        '
        'RalderixRadioButton4
        '
        Me.RalderixRadioButton4.AutoSize = True
        Me.RalderixRadioButton4.Description = Nothing
        Me.RalderixRadioButton4.Location = New System.Drawing.Point(241, 36)
        Me.RalderixRadioButton4.Name = "RalderixRadioButton4"
        Me.RalderixRadioButton4.Size = New System.Drawing.Size(126, 19)
        Me.RalderixRadioButton4.TabIndex = 1
        Me.RalderixRadioButton4.Text = "Precast composite"
        Me.RalderixRadioButton4.UseVisualStyleBackColor = True
        '
        'RalderixRadioButton3
        '
        Me.RalderixRadioButton3.AutoSize = True
        Me.RalderixRadioButton3.Description = Nothing
        Me.RalderixRadioButton3.Location = New System.Drawing.Point(241, 6)
        Me.RalderixRadioButton3.Name = "RalderixRadioButton3"
        Me.RalderixRadioButton3.Size = New System.Drawing.Size(53, 19)
        Me.RalderixRadioButton3.TabIndex = 0
        Me.RalderixRadioButton3.Text = "Solid"
        Me.RalderixRadioButton3.UseVisualStyleBackColor = True
        '
        'RalderixLabel5
        '
        Me.RalderixLabel5.AutoSize = True
        Me.RalderixLabel5.Location = New System.Drawing.Point(6, 8)
        Me.RalderixLabel5.Name = "RalderixLabel5"
        Me.RalderixLabel5.Size = New System.Drawing.Size(103, 15)
        Me.RalderixLabel5.TabIndex = 2
        Me.RalderixLabel5.Text = "Construction type:"
        '
        'RalderixButton2
        '
        Me.RalderixButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixButton2.Description = Nothing
        Me.RalderixButton2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixButton2.Location = New System.Drawing.Point(283, 337)
        Me.RalderixButton2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RalderixButton2.Name = "RalderixButton2"
        Me.RalderixButton2.Size = New System.Drawing.Size(84, 26)
        Me.RalderixButton2.TabIndex = 4
        Me.RalderixButton2.Text = "OK"
        Me.RalderixButton2.UseVisualStyleBackColor = True
        '
        'RalderixButton1
        '
        Me.RalderixButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixButton1.CausesValidation = False
        Me.RalderixButton1.Description = Nothing
        Me.RalderixButton1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixButton1.Location = New System.Drawing.Point(375, 337)
        Me.RalderixButton1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RalderixButton1.Name = "RalderixButton1"
        Me.RalderixButton1.Size = New System.Drawing.Size(84, 26)
        Me.RalderixButton1.TabIndex = 5
        Me.RalderixButton1.Text = "Cancel"
        Me.RalderixButton1.UseVisualStyleBackColor = True
        '
        'RalderixLabel8
        '
        Me.RalderixLabel8.AutoSize = True
        Me.RalderixLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel8.Location = New System.Drawing.Point(42, 322)
        Me.RalderixLabel8.Name = "RalderixLabel8"
        Me.RalderixLabel8.Size = New System.Drawing.Size(72, 15)
        Me.RalderixLabel8.TabIndex = 9
        Me.RalderixLabel8.Text = "(Steel units)"
        '
        'FrmSlabDetials
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.ClientSize = New System.Drawing.Size(471, 367)
        Me.Controls.Add(Me.RalderixLabel8)
        Me.Controls.Add(Me.RalderixRadioButton2)
        Me.Controls.Add(Me.RalderixRadioButton1)
        Me.Controls.Add(Me.RalderixCheckBox1)
        Me.Controls.Add(Me.RalderixTextbox2)
        Me.Controls.Add(Me.RalderixLabel4)
        Me.Controls.Add(Me.RalderixTextbox1)
        Me.Controls.Add(Me.RalderixLabel2)
        Me.Controls.Add(Me.RalderixLabel9)
        Me.Controls.Add(Me.RalderixLabel7)
        Me.Controls.Add(Me.RalderixLabel6)
        Me.Controls.Add(Me.RalderixLabel1)
        Me.Controls.Add(Me.RalderixTabControl1)
        Me.Controls.Add(Me.RalderixButton2)
        Me.Controls.Add(Me.RalderixButton1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSlabDetials"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dalrezo Cell-Vibe - Slab Details"
        Me.RalderixTabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RalderixButton1 As RalderixButton
    Friend WithEvents RalderixButton2 As RalderixButton
    Friend WithEvents RalderixTabControl1 As RalderixTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents RalderixLabel1 As RalderixLabel
    Friend WithEvents RalderixLabel2 As RalderixLabel
    Friend WithEvents RalderixLabel4 As RalderixLabel
    Friend WithEvents RalderixLabel3 As RalderixLabel
    Friend WithEvents RalderixLabel5 As RalderixLabel
    Friend WithEvents RalderixRadioButton2 As RalderixRadioButton
    Friend WithEvents RalderixRadioButton1 As RalderixRadioButton
    Friend WithEvents RalderixComboBox1 As RalderixComboBox
    Friend WithEvents RalderixRadioButton4 As RalderixRadioButton
    Friend WithEvents RalderixRadioButton3 As RalderixRadioButton
    Friend WithEvents RalderixLabel6 As RalderixLabel
    Friend WithEvents RalderixTextbox1 As ralderixTextbox
    Friend WithEvents RalderixLabel7 As RalderixLabel
    Friend WithEvents RalderixTextbox2 As ralderixTextbox
    Friend WithEvents RalderixLabel9 As RalderixLabel
    Friend WithEvents PlankWeight As ralderixTextbox
    Friend WithEvents PlankWeightUnit As RalderixLabel
    Friend WithEvents PlankWeightLabel As RalderixLabel
    Friend WithEvents PlankThickness As ralderixTextbox
    Friend WithEvents PlankThicknessUnit As RalderixLabel
    Friend WithEvents PlankThicknessLabel As RalderixLabel
    Friend WithEvents RalderixCheckBox1 As RalderixCheckBox
    Friend WithEvents RalderixLabel8 As RalderixLabel
End Class
