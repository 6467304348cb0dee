Partial Class FloorVibrationInterface
    Inherits System.Windows.Forms.Form

    'REQUIRED BY THE WINDOWS FORM DESIGNER
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FloorVibrationInterface))
        Me.RalderixGroupBox5 = New ZalvoNia.RalderixGroupBox()
        Me.RalderixLabel6 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel7 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel13 = New ZalvoNia.RalderixLabel()
        Me.RalderixComboBox9 = New ZalvoNia.RalderixComboBox()
        Me.RalderixComboBox8 = New ZalvoNia.RalderixComboBox()
        Me.RalderixTextbox6 = New ZalvoNia.ralderixTextbox()
        Me.RalderixComboBox7 = New ZalvoNia.RalderixComboBox()
        Me.RalderixGroupBox4 = New ZalvoNia.RalderixGroupBox()
        Me.RalderixButton2 = New ZalvoNia.RalderixButton()
        Me.RalderixButton3 = New ZalvoNia.RalderixButton()
        Me.RalderixGroupBox3 = New ZalvoNia.RalderixGroupBox()
        Me.RalderixButton1 = New ZalvoNia.RalderixButton()
        Me.RalderixComboBox6 = New ZalvoNia.RalderixComboBox()
        Me.RalderixComboBox5 = New ZalvoNia.RalderixComboBox()
        Me.RalderixCheckBox2 = New ZalvoNia.RalderixCheckBox()
        Me.RalderixComboBox4 = New ZalvoNia.RalderixComboBox()
        Me.RalderixComboBox3 = New ZalvoNia.RalderixComboBox()
        Me.RalderixLabel12 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel11 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel10 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel8 = New ZalvoNia.RalderixLabel()
        Me.RalderixTextbox5 = New ZalvoNia.ralderixTextbox()
        Me.RalderixLabel5 = New ZalvoNia.RalderixLabel()
        Me.RalderixTextbox4 = New ZalvoNia.ralderixTextbox()
        Me.RalderixTextbox3 = New ZalvoNia.ralderixTextbox()
        Me.RalderixStatusStrip1 = New ZalvoNia.RalderixStatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.RalderixGroupBox2 = New ZalvoNia.RalderixGroupBox()
        Me.CBPCladding = New ZalvoNia.RalderixCheckBox()
        Me.CBSbcos = New ZalvoNia.RalderixCheckBox()
        Me.RalderixCheckBox1 = New ZalvoNia.RalderixCheckBox()
        Me.RalderixComboBox2 = New ZalvoNia.RalderixComboBox()
        Me.RalderixComboBox1 = New ZalvoNia.RalderixComboBox()
        Me.RalderixLabel4 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel3 = New ZalvoNia.RalderixLabel()
        Me.RalderixGroupBox1 = New ZalvoNia.RalderixGroupBox()
        Me.RalderixLabel2 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel1 = New ZalvoNia.RalderixLabel()
        Me.RalderixTextbox1 = New ZalvoNia.ralderixTextbox()
        Me.RalderixTextbox2 = New ZalvoNia.ralderixTextbox()
        Me.RalderixCheckBox3 = New ZalvoNia.RalderixCheckBox()
        Me.RalderixToolStrip1 = New ZalvoNia.RalderixToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.RalderixMenuStrip1 = New ZalvoNia.RalderixMenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyBeamPropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalyseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.RalderixAdvancedPictureBox1 = New ZalvoNia.RalderixAdvancedPictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.RalderixLabel9 = New ZalvoNia.RalderixLabel()
        Me.RalderixLabel14 = New ZalvoNia.RalderixLabel()
        Me.RalderixGroupBox6 = New ZalvoNia.RalderixGroupBox()
        Me.RalderixButtonOpenProjectDetails = New ZalvoNia.RalderixButton()
        Me.LORVARAButton = New System.Windows.Forms.Button()
        Me.DalrezoButton = New System.Windows.Forms.Button()
        Me.ElvaLorButton = New System.Windows.Forms.Button()
        Me.FENVAVIAButton = New System.Windows.Forms.Button()
        Me.tbpb = New System.Windows.Forms.TextBox()
        Me.RalderixGroupBox5.SuspendLayout()
        Me.RalderixGroupBox4.SuspendLayout()
        Me.RalderixGroupBox3.SuspendLayout()
        Me.RalderixStatusStrip1.SuspendLayout()
        Me.RalderixGroupBox2.SuspendLayout()
        Me.RalderixGroupBox1.SuspendLayout()
        Me.RalderixToolStrip1.SuspendLayout()
        Me.RalderixMenuStrip1.SuspendLayout()
        CType(Me.RalderixAdvancedPictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RalderixGroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'RalderixGroupBox5
        '
        Me.RalderixGroupBox5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixLabel6)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixLabel7)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixLabel13)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixComboBox9)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixComboBox8)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixTextbox6)
        Me.RalderixGroupBox5.Controls.Add(Me.RalderixComboBox7)
        Me.RalderixGroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixGroupBox5.Location = New System.Drawing.Point(12, 517)
        Me.RalderixGroupBox5.Name = "RalderixGroupBox5"
        Me.RalderixGroupBox5.Size = New System.Drawing.Size(250, 189)
        Me.RalderixGroupBox5.TabIndex = 3
        Me.RalderixGroupBox5.TabStop = False
        Me.RalderixGroupBox5.Text = "Design Criteria"
        '
        'RalderixLabel6
        '
        Me.RalderixLabel6.AutoSize = True
        Me.RalderixLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel6.Location = New System.Drawing.Point(11, 96)
        Me.RalderixLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel6.Name = "RalderixLabel6"
        Me.RalderixLabel6.Size = New System.Drawing.Size(159, 15)
        Me.RalderixLabel6.TabIndex = 3
        Me.RalderixLabel6.Text = "Frequency weighting factor :"
        '
        'RalderixLabel7
        '
        Me.RalderixLabel7.AutoSize = True
        Me.RalderixLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel7.Location = New System.Drawing.Point(11, 157)
        Me.RalderixLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel7.Name = "RalderixLabel7"
        Me.RalderixLabel7.Size = New System.Drawing.Size(69, 15)
        Me.RalderixLabel7.TabIndex = 5
        Me.RalderixLabel7.Text = "Select Axis:"
        '
        'RalderixLabel13
        '
        Me.RalderixLabel13.AutoSize = True
        Me.RalderixLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel13.Location = New System.Drawing.Point(11, 35)
        Me.RalderixLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel13.Name = "RalderixLabel13"
        Me.RalderixLabel13.Size = New System.Drawing.Size(93, 15)
        Me.RalderixLabel13.TabIndex = 0
        Me.RalderixLabel13.Text = "Damping Ratio:"
        '
        'RalderixComboBox9
        '
        Me.RalderixComboBox9.Description = Nothing
        Me.RalderixComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox9.FormattingEnabled = True
        Me.RalderixComboBox9.Location = New System.Drawing.Point(183, 154)
        Me.RalderixComboBox9.Name = "RalderixComboBox9"
        Me.RalderixComboBox9.Size = New System.Drawing.Size(61, 23)
        Me.RalderixComboBox9.TabIndex = 3
        Me.RalderixComboBox9.Tag = "6"
        '
        'RalderixComboBox8
        '
        Me.RalderixComboBox8.Description = Nothing
        Me.RalderixComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox8.FormattingEnabled = True
        Me.RalderixComboBox8.Location = New System.Drawing.Point(15, 119)
        Me.RalderixComboBox8.Name = "RalderixComboBox8"
        Me.RalderixComboBox8.Size = New System.Drawing.Size(229, 21)
        Me.RalderixComboBox8.TabIndex = 2
        Me.RalderixComboBox8.Tag = "6"
        '
        'RalderixTextbox6
        '
        Me.RalderixTextbox6.ControlValidated = False
        Me.RalderixTextbox6.DefaultValue = Nothing
        Me.RalderixTextbox6.Description = Nothing
        Me.RalderixTextbox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox6.Location = New System.Drawing.Point(182, 34)
        Me.RalderixTextbox6.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixTextbox6.Maximum = "10"
        Me.RalderixTextbox6.MaximumComparison = "<="
        Me.RalderixTextbox6.Minimum = "0"
        Me.RalderixTextbox6.MinimumComparison = ">"
        Me.RalderixTextbox6.Name = "RalderixTextbox6"
        Me.RalderixTextbox6.Size = New System.Drawing.Size(61, 21)
        Me.RalderixTextbox6.TabIndex = 1
        Me.RalderixTextbox6.TabStop = False
        Me.RalderixTextbox6.Tag = "6"
        Me.RalderixTextbox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox6.TypicalMaximum = "10"
        Me.RalderixTextbox6.TypicalMinimum = "0"
        Me.RalderixTextbox6.Valid = False
        '
        'RalderixComboBox7
        '
        Me.RalderixComboBox7.Description = Nothing
        Me.RalderixComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox7.FormattingEnabled = True
        Me.RalderixComboBox7.IntegralHeight = False
        Me.RalderixComboBox7.ItemHeight = 13
        Me.RalderixComboBox7.Items.AddRange(New Object() {"bare floor, low Level furnish", "fully fitted out floors, normal use"})
        Me.RalderixComboBox7.Location = New System.Drawing.Point(15, 65)
        Me.RalderixComboBox7.MinimumSize = New System.Drawing.Size(209, 0)
        Me.RalderixComboBox7.Name = "RalderixComboBox7"
        Me.RalderixComboBox7.Size = New System.Drawing.Size(229, 21)
        Me.RalderixComboBox7.TabIndex = 0
        Me.RalderixComboBox7.Tag = "6"
        '
        'RalderixGroupBox4
        '
        Me.RalderixGroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixGroupBox4.Controls.Add(Me.RalderixButton2)
        Me.RalderixGroupBox4.Controls.Add(Me.RalderixButton3)
        Me.RalderixGroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixGroupBox4.Location = New System.Drawing.Point(851, 573)
        Me.RalderixGroupBox4.Name = "RalderixGroupBox4"
        Me.RalderixGroupBox4.Size = New System.Drawing.Size(172, 133)
        Me.RalderixGroupBox4.TabIndex = 2
        Me.RalderixGroupBox4.TabStop = False
        Me.RalderixGroupBox4.Text = "Deck Details"
        '
        'RalderixButton2
        '
        Me.RalderixButton2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RalderixButton2.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.RalderixButton2.Description = Nothing
        Me.RalderixButton2.Location = New System.Drawing.Point(20, 32)
        Me.RalderixButton2.Name = "RalderixButton2"
        Me.RalderixButton2.Size = New System.Drawing.Size(135, 28)
        Me.RalderixButton2.TabIndex = 0
        Me.RalderixButton2.Tag = "8"
        Me.RalderixButton2.Text = "Slab Details"
        Me.RalderixButton2.UseVisualStyleBackColor = True
        '
        'RalderixButton3
        '
        Me.RalderixButton3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.RalderixButton3.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.RalderixButton3.Description = Nothing
        Me.RalderixButton3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixButton3.Location = New System.Drawing.Point(20, 66)
        Me.RalderixButton3.Name = "RalderixButton3"
        Me.RalderixButton3.Size = New System.Drawing.Size(135, 28)
        Me.RalderixButton3.TabIndex = 1
        Me.RalderixButton3.Tag = "8"
        Me.RalderixButton3.Text = "Loading Details"
        Me.RalderixButton3.UseVisualStyleBackColor = True
        '
        'RalderixGroupBox3
        '
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixButton1)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixComboBox6)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixComboBox5)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixCheckBox2)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixComboBox4)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixComboBox3)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixLabel12)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixLabel11)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixLabel10)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixLabel8)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixTextbox5)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixLabel5)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixTextbox4)
        Me.RalderixGroupBox3.Controls.Add(Me.RalderixTextbox3)
        Me.RalderixGroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixGroupBox3.Location = New System.Drawing.Point(8, 141)
        Me.RalderixGroupBox3.Name = "RalderixGroupBox3"
        Me.RalderixGroupBox3.Size = New System.Drawing.Size(250, 354)
        Me.RalderixGroupBox3.TabIndex = 5
        Me.RalderixGroupBox3.TabStop = False
        Me.RalderixGroupBox3.Text = "Beam detials:"
        '
        'RalderixButton1
        '
        Me.RalderixButton1.Description = Nothing
        Me.RalderixButton1.Location = New System.Drawing.Point(15, 299)
        Me.RalderixButton1.Name = "RalderixButton1"
        Me.RalderixButton1.Size = New System.Drawing.Size(229, 30)
        Me.RalderixButton1.TabIndex = 8
        Me.RalderixButton1.Tag = "5"
        Me.RalderixButton1.Text = "Import data"
        Me.RalderixButton1.UseVisualStyleBackColor = True
        '
        'RalderixComboBox6
        '
        Me.RalderixComboBox6.Description = Nothing
        Me.RalderixComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox6.FormattingEnabled = True
        Me.RalderixComboBox6.Location = New System.Drawing.Point(182, 165)
        Me.RalderixComboBox6.Name = "RalderixComboBox6"
        Me.RalderixComboBox6.Size = New System.Drawing.Size(61, 23)
        Me.RalderixComboBox6.TabIndex = 4
        Me.RalderixComboBox6.Tag = "5"
        '
        'RalderixComboBox5
        '
        Me.RalderixComboBox5.Description = Nothing
        Me.RalderixComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox5.FormattingEnabled = True
        Me.RalderixComboBox5.Location = New System.Drawing.Point(182, 97)
        Me.RalderixComboBox5.Name = "RalderixComboBox5"
        Me.RalderixComboBox5.Size = New System.Drawing.Size(61, 23)
        Me.RalderixComboBox5.TabIndex = 2
        Me.RalderixComboBox5.Tag = "5"
        '
        'RalderixCheckBox2
        '
        Me.RalderixCheckBox2.AutoSize = True
        Me.RalderixCheckBox2.Description = Nothing
        Me.RalderixCheckBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixCheckBox2.Location = New System.Drawing.Point(15, 233)
        Me.RalderixCheckBox2.Name = "RalderixCheckBox2"
        Me.RalderixCheckBox2.Size = New System.Drawing.Size(133, 19)
        Me.RalderixCheckBox2.TabIndex = 6
        Me.RalderixCheckBox2.Tag = "5"
        Me.RalderixCheckBox2.Text = "Calculate deflection"
        Me.RalderixCheckBox2.UseVisualStyleBackColor = True
        '
        'RalderixComboBox4
        '
        Me.RalderixComboBox4.Description = Nothing
        Me.RalderixComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox4.FormattingEnabled = True
        Me.RalderixComboBox4.Location = New System.Drawing.Point(15, 199)
        Me.RalderixComboBox4.Name = "RalderixComboBox4"
        Me.RalderixComboBox4.Size = New System.Drawing.Size(228, 23)
        Me.RalderixComboBox4.TabIndex = 5
        Me.RalderixComboBox4.Tag = "5"
        '
        'RalderixComboBox3
        '
        Me.RalderixComboBox3.Description = Nothing
        Me.RalderixComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox3.FormattingEnabled = True
        Me.RalderixComboBox3.Location = New System.Drawing.Point(15, 131)
        Me.RalderixComboBox3.Name = "RalderixComboBox3"
        Me.RalderixComboBox3.Size = New System.Drawing.Size(228, 23)
        Me.RalderixComboBox3.TabIndex = 3
        Me.RalderixComboBox3.Tag = "5"
        '
        'RalderixLabel12
        '
        Me.RalderixLabel12.AutoSize = True
        Me.RalderixLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel12.Location = New System.Drawing.Point(11, 168)
        Me.RalderixLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel12.Name = "RalderixLabel12"
        Me.RalderixLabel12.Size = New System.Drawing.Size(73, 15)
        Me.RalderixLabel12.TabIndex = 7
        Me.RalderixLabel12.Text = "Bottom Tee:"
        '
        'RalderixLabel11
        '
        Me.RalderixLabel11.AutoSize = True
        Me.RalderixLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel11.Location = New System.Drawing.Point(11, 100)
        Me.RalderixLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel11.Name = "RalderixLabel11"
        Me.RalderixLabel11.Size = New System.Drawing.Size(55, 15)
        Me.RalderixLabel11.TabIndex = 4
        Me.RalderixLabel11.Text = "Top Tee:"
        '
        'RalderixLabel10
        '
        Me.RalderixLabel10.AutoSize = True
        Me.RalderixLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel10.Location = New System.Drawing.Point(11, 66)
        Me.RalderixLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel10.Name = "RalderixLabel10"
        Me.RalderixLabel10.Size = New System.Drawing.Size(117, 15)
        Me.RalderixLabel10.TabIndex = 2
        Me.RalderixLabel10.Text = "Overall Depth (mm):"
        '
        'RalderixLabel8
        '
        Me.RalderixLabel8.AutoSize = True
        Me.RalderixLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel8.Location = New System.Drawing.Point(11, 268)
        Me.RalderixLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel8.Name = "RalderixLabel8"
        Me.RalderixLabel8.Size = New System.Drawing.Size(98, 15)
        Me.RalderixLabel8.TabIndex = 11
        Me.RalderixLabel8.Text = "Deflection (mm):"
        '
        'RalderixTextbox5
        '
        Me.RalderixTextbox5.ControlValidated = False
        Me.RalderixTextbox5.DefaultValue = "200"
        Me.RalderixTextbox5.Description = Nothing
        Me.RalderixTextbox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox5.Location = New System.Drawing.Point(182, 63)
        Me.RalderixTextbox5.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixTextbox5.Maximum = "2000"
        Me.RalderixTextbox5.MaximumComparison = "<="
        Me.RalderixTextbox5.MaxLength = 5
        Me.RalderixTextbox5.Minimum = "100"
        Me.RalderixTextbox5.MinimumComparison = ">="
        Me.RalderixTextbox5.Name = "RalderixTextbox5"
        Me.RalderixTextbox5.Size = New System.Drawing.Size(61, 21)
        Me.RalderixTextbox5.TabIndex = 1
        Me.RalderixTextbox5.Tag = "5"
        Me.RalderixTextbox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox5.TypicalMaximum = "2000"
        Me.RalderixTextbox5.TypicalMinimum = "100"
        Me.RalderixTextbox5.Valid = False
        '
        'RalderixLabel5
        '
        Me.RalderixLabel5.AutoSize = True
        Me.RalderixLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel5.Location = New System.Drawing.Point(11, 30)
        Me.RalderixLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel5.Name = "RalderixLabel5"
        Me.RalderixLabel5.Size = New System.Drawing.Size(61, 15)
        Me.RalderixLabel5.TabIndex = 0
        Me.RalderixLabel5.Text = "Span (m):"
        '
        'RalderixTextbox4
        '
        Me.RalderixTextbox4.ControlValidated = False
        Me.RalderixTextbox4.DefaultValue = "0"
        Me.RalderixTextbox4.Description = Nothing
        Me.RalderixTextbox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox4.Location = New System.Drawing.Point(182, 265)
        Me.RalderixTextbox4.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixTextbox4.Maximum = "500"
        Me.RalderixTextbox4.MaximumComparison = "<="
        Me.RalderixTextbox4.MaxLength = 5
        Me.RalderixTextbox4.Minimum = "0"
        Me.RalderixTextbox4.MinimumComparison = ">="
        Me.RalderixTextbox4.Name = "RalderixTextbox4"
        Me.RalderixTextbox4.Size = New System.Drawing.Size(61, 21)
        Me.RalderixTextbox4.TabIndex = 7
        Me.RalderixTextbox4.Tag = "5"
        Me.RalderixTextbox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox4.TypicalMaximum = "500"
        Me.RalderixTextbox4.TypicalMinimum = "0"
        Me.RalderixTextbox4.Valid = False
        '
        'RalderixTextbox3
        '
        Me.RalderixTextbox3.ControlValidated = False
        Me.RalderixTextbox3.DefaultValue = ""
        Me.RalderixTextbox3.Description = "Enter beam span in meter."
        Me.RalderixTextbox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox3.Location = New System.Drawing.Point(182, 27)
        Me.RalderixTextbox3.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixTextbox3.Maximum = "25"
        Me.RalderixTextbox3.MaximumComparison = "<="
        Me.RalderixTextbox3.MaxLength = 5
        Me.RalderixTextbox3.Minimum = "1"
        Me.RalderixTextbox3.MinimumComparison = ">="
        Me.RalderixTextbox3.Name = "RalderixTextbox3"
        Me.RalderixTextbox3.Size = New System.Drawing.Size(61, 21)
        Me.RalderixTextbox3.TabIndex = 0
        Me.RalderixTextbox3.Tag = "5"
        Me.RalderixTextbox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox3.TypicalMaximum = "25"
        Me.RalderixTextbox3.TypicalMinimum = "1"
        Me.RalderixTextbox3.Valid = False
        '
        'RalderixStatusStrip1
        '
        Me.RalderixStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.RalderixStatusStrip1.Location = New System.Drawing.Point(0, 715)
        Me.RalderixStatusStrip1.Name = "RalderixStatusStrip1"
        Me.RalderixStatusStrip1.Size = New System.Drawing.Size(1027, 24)
        Me.RalderixStatusStrip1.TabIndex = 5
        Me.RalderixStatusStrip1.Text = "RalderixStatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(286, 19)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Tahoma", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(726, 19)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RalderixGroupBox2
        '
        Me.RalderixGroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixGroupBox2.Controls.Add(Me.CBPCladding)
        Me.RalderixGroupBox2.Controls.Add(Me.CBSbcos)
        Me.RalderixGroupBox2.Controls.Add(Me.RalderixCheckBox1)
        Me.RalderixGroupBox2.Controls.Add(Me.RalderixComboBox2)
        Me.RalderixGroupBox2.Controls.Add(Me.RalderixComboBox1)
        Me.RalderixGroupBox2.Controls.Add(Me.RalderixLabel4)
        Me.RalderixGroupBox2.Controls.Add(Me.RalderixLabel3)
        Me.RalderixGroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixGroupBox2.Location = New System.Drawing.Point(434, 573)
        Me.RalderixGroupBox2.Name = "RalderixGroupBox2"
        Me.RalderixGroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RalderixGroupBox2.Size = New System.Drawing.Size(413, 133)
        Me.RalderixGroupBox2.TabIndex = 1
        Me.RalderixGroupBox2.TabStop = False
        Me.RalderixGroupBox2.Text = "Beams arrangements"
        '
        'CBPCladding
        '
        Me.CBPCladding.AutoSize = True
        Me.CBPCladding.Description = Nothing
        Me.CBPCladding.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBPCladding.Location = New System.Drawing.Point(11, 108)
        Me.CBPCladding.Name = "CBPCladding"
        Me.CBPCladding.Size = New System.Drawing.Size(251, 19)
        Me.CBPCladding.TabIndex = 4
        Me.CBPCladding.Tag = "7"
        Me.CBPCladding.Text = "Primary edge beams supporting cladding"
        Me.CBPCladding.UseVisualStyleBackColor = True
        '
        'CBSbcos
        '
        Me.CBSbcos.AutoSize = True
        Me.CBSbcos.Description = Nothing
        Me.CBSbcos.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CBSbcos.Location = New System.Drawing.Point(11, 85)
        Me.CBSbcos.Name = "CBSbcos"
        Me.CBSbcos.Size = New System.Drawing.Size(255, 19)
        Me.CBSbcos.TabIndex = 3
        Me.CBSbcos.Tag = "7"
        Me.CBSbcos.Text = "Secondary beam continuous over support "
        Me.CBSbcos.UseVisualStyleBackColor = True
        '
        'RalderixCheckBox1
        '
        Me.RalderixCheckBox1.AutoSize = True
        Me.RalderixCheckBox1.Description = Nothing
        Me.RalderixCheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixCheckBox1.Location = New System.Drawing.Point(296, 22)
        Me.RalderixCheckBox1.Name = "RalderixCheckBox1"
        Me.RalderixCheckBox1.Size = New System.Drawing.Size(85, 19)
        Me.RalderixCheckBox1.TabIndex = 1
        Me.RalderixCheckBox1.Tag = "7"
        Me.RalderixCheckBox1.Text = "Composite"
        Me.RalderixCheckBox1.UseVisualStyleBackColor = True
        '
        'RalderixComboBox2
        '
        Me.RalderixComboBox2.Description = Nothing
        Me.RalderixComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox2.FormattingEnabled = True
        Me.RalderixComboBox2.Items.AddRange(New Object() {"CellBeam", "FENVAVIA"})
        Me.RalderixComboBox2.Location = New System.Drawing.Point(155, 55)
        Me.RalderixComboBox2.Name = "RalderixComboBox2"
        Me.RalderixComboBox2.Size = New System.Drawing.Size(245, 23)
        Me.RalderixComboBox2.TabIndex = 2
        Me.RalderixComboBox2.Tag = "7"
        '
        'RalderixComboBox1
        '
        Me.RalderixComboBox1.Description = Nothing
        Me.RalderixComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.RalderixComboBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixComboBox1.FormattingEnabled = True
        Me.RalderixComboBox1.Location = New System.Drawing.Point(155, 22)
        Me.RalderixComboBox1.Name = "RalderixComboBox1"
        Me.RalderixComboBox1.Size = New System.Drawing.Size(117, 23)
        Me.RalderixComboBox1.TabIndex = 0
        Me.RalderixComboBox1.Tag = "7"
        '
        'RalderixLabel4
        '
        Me.RalderixLabel4.AutoSize = True
        Me.RalderixLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel4.Location = New System.Drawing.Point(7, 59)
        Me.RalderixLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel4.Name = "RalderixLabel4"
        Me.RalderixLabel4.Size = New System.Drawing.Size(109, 15)
        Me.RalderixLabel4.TabIndex = 3
        Me.RalderixLabel4.Text = "Secondary beams:"
        '
        'RalderixLabel3
        '
        Me.RalderixLabel3.AutoSize = True
        Me.RalderixLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel3.Location = New System.Drawing.Point(7, 22)
        Me.RalderixLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel3.Name = "RalderixLabel3"
        Me.RalderixLabel3.Size = New System.Drawing.Size(72, 15)
        Me.RalderixLabel3.TabIndex = 0
        Me.RalderixLabel3.Text = "Beam Type:"
        '
        'RalderixGroupBox1
        '
        Me.RalderixGroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixGroupBox1.Controls.Add(Me.RalderixLabel2)
        Me.RalderixGroupBox1.Controls.Add(Me.RalderixLabel1)
        Me.RalderixGroupBox1.Controls.Add(Me.RalderixTextbox1)
        Me.RalderixGroupBox1.Controls.Add(Me.RalderixTextbox2)
        Me.RalderixGroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixGroupBox1.Location = New System.Drawing.Point(267, 573)
        Me.RalderixGroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixGroupBox1.Name = "RalderixGroupBox1"
        Me.RalderixGroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.RalderixGroupBox1.Size = New System.Drawing.Size(163, 133)
        Me.RalderixGroupBox1.TabIndex = 0
        Me.RalderixGroupBox1.TabStop = False
        Me.RalderixGroupBox1.Text = "Number of Bays"
        '
        'RalderixLabel2
        '
        Me.RalderixLabel2.AutoSize = True
        Me.RalderixLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel2.Location = New System.Drawing.Point(9, 66)
        Me.RalderixLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel2.Name = "RalderixLabel2"
        Me.RalderixLabel2.Size = New System.Drawing.Size(67, 15)
        Me.RalderixLabel2.TabIndex = 2
        Me.RalderixLabel2.Text = "Y-Direction"
        '
        'RalderixLabel1
        '
        Me.RalderixLabel1.AutoSize = True
        Me.RalderixLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel1.Location = New System.Drawing.Point(9, 32)
        Me.RalderixLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel1.Name = "RalderixLabel1"
        Me.RalderixLabel1.Size = New System.Drawing.Size(68, 15)
        Me.RalderixLabel1.TabIndex = 0
        Me.RalderixLabel1.Text = "X-Direction"
        '
        'RalderixTextbox1
        '
        Me.RalderixTextbox1.ControlValidated = False
        Me.RalderixTextbox1.DefaultValue = "4"
        Me.RalderixTextbox1.Description = Nothing
        Me.RalderixTextbox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox1.Location = New System.Drawing.Point(105, 29)
        Me.RalderixTextbox1.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixTextbox1.Maximum = "6"
        Me.RalderixTextbox1.MaximumComparison = "<="
        Me.RalderixTextbox1.MaxLength = 2
        Me.RalderixTextbox1.Minimum = "1"
        Me.RalderixTextbox1.MinimumComparison = ">="
        Me.RalderixTextbox1.Name = "RalderixTextbox1"
        Me.RalderixTextbox1.Size = New System.Drawing.Size(42, 21)
        Me.RalderixTextbox1.TabIndex = 0
        Me.RalderixTextbox1.Tag = "7"
        Me.RalderixTextbox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox1.TypicalMaximum = "6"
        Me.RalderixTextbox1.TypicalMinimum = "1"
        Me.RalderixTextbox1.Valid = False
        '
        'RalderixTextbox2
        '
        Me.RalderixTextbox2.ControlValidated = False
        Me.RalderixTextbox2.DefaultValue = "4"
        Me.RalderixTextbox2.Description = Nothing
        Me.RalderixTextbox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixTextbox2.Location = New System.Drawing.Point(105, 63)
        Me.RalderixTextbox2.Margin = New System.Windows.Forms.Padding(4)
        Me.RalderixTextbox2.Maximum = "6"
        Me.RalderixTextbox2.MaximumComparison = "<="
        Me.RalderixTextbox2.MaxLength = 2
        Me.RalderixTextbox2.Minimum = "1"
        Me.RalderixTextbox2.MinimumComparison = ">="
        Me.RalderixTextbox2.Name = "RalderixTextbox2"
        Me.RalderixTextbox2.Size = New System.Drawing.Size(42, 21)
        Me.RalderixTextbox2.TabIndex = 1
        Me.RalderixTextbox2.Tag = "7"
        Me.RalderixTextbox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RalderixTextbox2.TypicalMaximum = "6"
        Me.RalderixTextbox2.TypicalMinimum = "1"
        Me.RalderixTextbox2.Valid = False
        '
        'RalderixCheckBox3
        '
        Me.RalderixCheckBox3.AutoSize = True
        Me.RalderixCheckBox3.Description = Nothing
        Me.RalderixCheckBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixCheckBox3.Location = New System.Drawing.Point(8, 487)
        Me.RalderixCheckBox3.Name = "RalderixCheckBox3"
        Me.RalderixCheckBox3.Size = New System.Drawing.Size(142, 19)
        Me.RalderixCheckBox3.TabIndex = 6
        Me.RalderixCheckBox3.Text = "Event Handler Visible"
        Me.RalderixCheckBox3.UseVisualStyleBackColor = True
        Me.RalderixCheckBox3.Visible = False
        '
        'RalderixToolStrip1
        '
        Me.RalderixToolStrip1.AutoSize = False
        Me.RalderixToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.toolStripSeparator, Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripButton2, Me.ToolStripSeparator5, Me.HelpToolStripButton})
        Me.RalderixToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.RalderixToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.RalderixToolStrip1.Name = "RalderixToolStrip1"
        Me.RalderixToolStrip1.Size = New System.Drawing.Size(1027, 44)
        Me.RalderixToolStrip1.TabIndex = 7
        Me.RalderixToolStrip1.Text = "RalderixToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(32, 41)
        Me.NewToolStripButton.Tag = "4"
        Me.NewToolStripButton.Text = "&New"
        Me.NewToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(37, 41)
        Me.OpenToolStripButton.Tag = "4"
        Me.OpenToolStripButton.Text = "&Open"
        Me.OpenToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(35, 41)
        Me.SaveToolStripButton.Tag = "4"
        Me.SaveToolStripButton.Text = "&Save"
        Me.SaveToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 44)
        Me.toolStripSeparator.Tag = "4"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Enabled = False
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(117, 41)
        Me.ToolStripButton1.Tag = "4"
        Me.ToolStripButton1.Text = "Copy Beam Properties"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        Me.ToolStripSeparator4.Tag = "4"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(49, 41)
        Me.ToolStripButton2.Tag = "4"
        Me.ToolStripButton2.Text = "Analyse"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        Me.ToolStripSeparator5.Tag = "4"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(32, 41)
        Me.HelpToolStripButton.Tag = "4"
        Me.HelpToolStripButton.Text = "He&lp"
        Me.HelpToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'RalderixMenuStrip1
        '
        Me.RalderixMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.RalderixMenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.RalderixMenuStrip1.Name = "RalderixMenuStrip1"
        Me.RalderixMenuStrip1.Size = New System.Drawing.Size(1027, 24)
        Me.RalderixMenuStrip1.TabIndex = 8
        Me.RalderixMenuStrip1.Text = "RalderixMenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.OpenToolStripMenuItem.Text = "&Open"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(148, 6)
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SaveAsToolStripMenuItem.Text = "Save &As"
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        Me.toolStripSeparator2.Size = New System.Drawing.Size(148, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyBeamPropertiesToolStripMenuItem, Me.AnalyseToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'CopyBeamPropertiesToolStripMenuItem
        '
        Me.CopyBeamPropertiesToolStripMenuItem.Enabled = False
        Me.CopyBeamPropertiesToolStripMenuItem.Name = "CopyBeamPropertiesToolStripMenuItem"
        Me.CopyBeamPropertiesToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CopyBeamPropertiesToolStripMenuItem.Text = "Copy Beam Properties"
        '
        'AnalyseToolStripMenuItem
        '
        Me.AnalyseToolStripMenuItem.AutoSize = False
        Me.AnalyseToolStripMenuItem.Name = "AnalyseToolStripMenuItem"
        Me.AnalyseToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.AnalyseToolStripMenuItem.Text = "Analyse"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.toolStripSeparator6, Me.CheckForUpdatesToolStripMenuItem, Me.ToolStripSeparator3, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ContentsToolStripMenuItem.Text = "&Contents"
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        Me.toolStripSeparator6.Size = New System.Drawing.Size(169, 6)
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "&Software Updates"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(169, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "fvs"
        Me.SaveFileDialog1.Filter = "FVS files (*.fvs)|*.fvs|All files (*.*)|*.*"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "fvs"
        Me.OpenFileDialog1.Filter = "FVS files (*.fvs)|*.fvs|All files (*.*)|*.*"
        '
        'RalderixAdvancedPictureBox1
        '
        Me.RalderixAdvancedPictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RalderixAdvancedPictureBox1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.RalderixAdvancedPictureBox1.Location = New System.Drawing.Point(393, 101)
        Me.RalderixAdvancedPictureBox1.Name = "RalderixAdvancedPictureBox1"
        Me.RalderixAdvancedPictureBox1.Size = New System.Drawing.Size(524, 436)
        Me.RalderixAdvancedPictureBox1.TabIndex = 5
        Me.RalderixAdvancedPictureBox1.TabStop = False
        Me.RalderixAdvancedPictureBox1.Tag = "3"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(380, 501)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(50, 49)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'RalderixLabel9
        '
        Me.RalderixLabel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel9.AutoSize = True
        Me.RalderixLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel9.Location = New System.Drawing.Point(397, 549)
        Me.RalderixLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel9.Name = "RalderixLabel9"
        Me.RalderixLabel9.Size = New System.Drawing.Size(17, 17)
        Me.RalderixLabel9.TabIndex = 11
        Me.RalderixLabel9.Text = "X"
        '
        'RalderixLabel14
        '
        Me.RalderixLabel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RalderixLabel14.AutoSize = True
        Me.RalderixLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel14.Location = New System.Drawing.Point(366, 517)
        Me.RalderixLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel14.Name = "RalderixLabel14"
        Me.RalderixLabel14.Size = New System.Drawing.Size(17, 17)
        Me.RalderixLabel14.TabIndex = 12
        Me.RalderixLabel14.Text = "Y"
        '
        'RalderixGroupBox6
        '
        Me.RalderixGroupBox6.Controls.Add(Me.RalderixButtonOpenProjectDetails)
        Me.RalderixGroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixGroupBox6.Location = New System.Drawing.Point(8, 75)
        Me.RalderixGroupBox6.Name = "RalderixGroupBox6"
        Me.RalderixGroupBox6.Size = New System.Drawing.Size(250, 60)
        Me.RalderixGroupBox6.TabIndex = 4
        Me.RalderixGroupBox6.TabStop = False
        Me.RalderixGroupBox6.Text = "Project Details"
        '
        'RalderixButtonOpenProjectDetails
        '
        Me.RalderixButtonOpenProjectDetails.Description = Nothing
        Me.RalderixButtonOpenProjectDetails.Location = New System.Drawing.Point(14, 24)
        Me.RalderixButtonOpenProjectDetails.Name = "RalderixButtonOpenProjectDetails"
        Me.RalderixButtonOpenProjectDetails.Size = New System.Drawing.Size(229, 30)
        Me.RalderixButtonOpenProjectDetails.TabIndex = 0
        Me.RalderixButtonOpenProjectDetails.Text = "Project Details"
        Me.RalderixButtonOpenProjectDetails.UseVisualStyleBackColor = True
        '
        'LORVARAButton
        '
        Me.LORVARAButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LORVARAButton.AutoSize = True
        Me.LORVARAButton.BackColor = System.Drawing.Color.White
        Me.LORVARAButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LORVARAButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LORVARAButton.Image = CType(resources.GetObject("LORVARAButton.Image"), System.Drawing.Image)
        Me.LORVARAButton.Location = New System.Drawing.Point(797, 27)
        Me.LORVARAButton.Name = "LORVARAButton"
        Me.LORVARAButton.Size = New System.Drawing.Size(78, 38)
        Me.LORVARAButton.TabIndex = 13
        Me.LORVARAButton.TabStop = False
        Me.LORVARAButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.LORVARAButton.UseVisualStyleBackColor = False
        '
        'DalrezoButton
        '
        Me.DalrezoButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DalrezoButton.AutoSize = True
        Me.DalrezoButton.BackColor = System.Drawing.Color.White
        Me.DalrezoButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DalrezoButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.DalrezoButton.Image = CType(resources.GetObject("DalrezoButton.Image"), System.Drawing.Image)
        Me.DalrezoButton.Location = New System.Drawing.Point(629, 27)
        Me.DalrezoButton.Name = "DalrezoButton"
        Me.DalrezoButton.Size = New System.Drawing.Size(78, 38)
        Me.DalrezoButton.TabIndex = 14
        Me.DalrezoButton.TabStop = False
        Me.DalrezoButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DalrezoButton.UseVisualStyleBackColor = False
        '
        'ElvaLorButton
        '
        Me.ElvaLorButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ElvaLorButton.AutoSize = True
        Me.ElvaLorButton.BackColor = System.Drawing.Color.White
        Me.ElvaLorButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ElvaLorButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ElvaLorButton.Image = CType(resources.GetObject("ElvaLorButton.Image"), System.Drawing.Image)
        Me.ElvaLorButton.Location = New System.Drawing.Point(881, 27)
        Me.ElvaLorButton.Name = "ElvaLorButton"
        Me.ElvaLorButton.Size = New System.Drawing.Size(142, 38)
        Me.ElvaLorButton.TabIndex = 15
        Me.ElvaLorButton.TabStop = False
        Me.ElvaLorButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ElvaLorButton.UseVisualStyleBackColor = False
        '
        'FENVAVIAButton
        '
        Me.FENVAVIAButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FENVAVIAButton.AutoSize = True
        Me.FENVAVIAButton.BackColor = System.Drawing.Color.White
        Me.FENVAVIAButton.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FENVAVIAButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.FENVAVIAButton.Image = CType(resources.GetObject("FENVAVIAButton.Image"), System.Drawing.Image)
        Me.FENVAVIAButton.Location = New System.Drawing.Point(713, 27)
        Me.FENVAVIAButton.Name = "FENVAVIAButton"
        Me.FENVAVIAButton.Size = New System.Drawing.Size(78, 38)
        Me.FENVAVIAButton.TabIndex = 17
        Me.FENVAVIAButton.TabStop = False
        Me.FENVAVIAButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FENVAVIAButton.UseVisualStyleBackColor = False
        '
        'tbpb
        '
        Me.tbpb.BackColor = System.Drawing.SystemColors.Control
        Me.tbpb.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbpb.Location = New System.Drawing.Point(979, 392)
        Me.tbpb.Name = "tbpb"
        Me.tbpb.ReadOnly = True
        Me.tbpb.Size = New System.Drawing.Size(0, 19)
        Me.tbpb.TabIndex = 18
        Me.tbpb.TabStop = False
        Me.tbpb.Tag = "3"
        '
        'FloorVibrationInterface
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(1027, 739)
        Me.Controls.Add(Me.tbpb)
        Me.Controls.Add(Me.FENVAVIAButton)
        Me.Controls.Add(Me.ElvaLorButton)
        Me.Controls.Add(Me.DalrezoButton)
        Me.Controls.Add(Me.LORVARAButton)
        Me.Controls.Add(Me.RalderixGroupBox6)
        Me.Controls.Add(Me.RalderixLabel14)
        Me.Controls.Add(Me.RalderixLabel9)
        Me.Controls.Add(Me.RalderixToolStrip1)
        Me.Controls.Add(Me.RalderixCheckBox3)
        Me.Controls.Add(Me.RalderixGroupBox5)
        Me.Controls.Add(Me.RalderixGroupBox4)
        Me.Controls.Add(Me.RalderixGroupBox3)
        Me.Controls.Add(Me.RalderixStatusStrip1)
        Me.Controls.Add(Me.RalderixMenuStrip1)
        Me.Controls.Add(Me.RalderixAdvancedPictureBox1)
        Me.Controls.Add(Me.RalderixGroupBox2)
        Me.Controls.Add(Me.RalderixGroupBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.RalderixMenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MinimumSize = New System.Drawing.Size(1022, 732)
        Me.Name = "FloorVibrationInterface"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dalrezo Cell-Vibe - Input Form"
        Me.RalderixGroupBox5.ResumeLayout(False)
        Me.RalderixGroupBox5.PerformLayout()
        Me.RalderixGroupBox4.ResumeLayout(False)
        Me.RalderixGroupBox3.ResumeLayout(False)
        Me.RalderixGroupBox3.PerformLayout()
        Me.RalderixStatusStrip1.ResumeLayout(False)
        Me.RalderixStatusStrip1.PerformLayout()
        Me.RalderixGroupBox2.ResumeLayout(False)
        Me.RalderixGroupBox2.PerformLayout()
        Me.RalderixGroupBox1.ResumeLayout(False)
        Me.RalderixGroupBox1.PerformLayout()
        Me.RalderixToolStrip1.ResumeLayout(False)
        Me.RalderixToolStrip1.PerformLayout()
        Me.RalderixMenuStrip1.ResumeLayout(False)
        Me.RalderixMenuStrip1.PerformLayout()
        CType(Me.RalderixAdvancedPictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RalderixGroupBox6.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
