<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Outputs
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Outputs))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblGreen2 = New System.Windows.Forms.Label()
        Me.lblGreen1 = New System.Windows.Forms.Label()
        Me.lblRedBox = New System.Windows.Forms.Label()
        Me.lblCursorModalMass = New RalderixLabel()
        Me.lblCursorFundamentalFrequency = New RalderixLabel()
        Me.lblResponseFactor = New RalderixLabel()
        Me.lblResponseAcceleration = New RalderixLabel()
        Me.lblCriticalBay = New RalderixLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.RalderixLabel4 = New RalderixLabel()
        Me.RalderixLabel3 = New RalderixLabel()
        Me.RalderixLabel2 = New RalderixLabel()
        Me.RalderixLabel1 = New RalderixLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.RalderixLabel11 = New RalderixLabel()
        Me.RalderixLabel12 = New RalderixLabel()
        Me.RalderixLabel9 = New RalderixLabel()
        Me.RalderixLabel10 = New RalderixLabel()
        Me.RalderixLabel7 = New RalderixLabel()
        Me.RalderixLabel8 = New RalderixLabel()
        Me.RalderixLabel6 = New RalderixLabel()
        Me.RalderixLabel5 = New RalderixLabel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.RalderixLabel14 = New RalderixLabel()
        Me.RalderixLabel13 = New RalderixLabel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.RalderixLabel15 = New RalderixLabel()
        Me.RalderixLabel16 = New RalderixLabel()
        Me.RalderixLabel17 = New RalderixLabel()
        Me.RalderixLabel18 = New RalderixLabel()
        Me.RalderixLabel19 = New RalderixLabel()
        Me.RalderixLabel20 = New RalderixLabel()
        Me.RalderixLabel21 = New RalderixLabel()
        Me.RalderixLabel22 = New RalderixLabel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.PB8 = New System.Windows.Forms.PictureBox()
        Me.PB7 = New System.Windows.Forms.PictureBox()
        Me.PB6 = New System.Windows.Forms.PictureBox()
        Me.PB5 = New System.Windows.Forms.PictureBox()
        Me.PB4 = New System.Windows.Forms.PictureBox()
        Me.PB3 = New System.Windows.Forms.PictureBox()
        Me.PB2 = New System.Windows.Forms.PictureBox()
        Me.PB1 = New System.Windows.Forms.PictureBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.RalderixLabel23 = New RalderixLabel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.RalderixLabel24 = New RalderixLabel()
        Me.PBTICK = New System.Windows.Forms.PictureBox()
        Me.PBDelete = New System.Windows.Forms.PictureBox()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.RalderixLabel25 = New RalderixLabel()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.RalderixLabel26 = New RalderixLabel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.PB26 = New System.Windows.Forms.PictureBox()
        Me.PB25 = New System.Windows.Forms.PictureBox()
        Me.PB24 = New System.Windows.Forms.PictureBox()
        Me.PB23 = New System.Windows.Forms.PictureBox()
        Me.PB22 = New System.Windows.Forms.PictureBox()
        Me.PB21 = New System.Windows.Forms.PictureBox()
        Me.Panel14 = New System.Windows.Forms.Panel()
        Me.RalderixLabel31 = New RalderixLabel()
        Me.RalderixLabel27 = New RalderixLabel()
        Me.RalderixLabel28 = New RalderixLabel()
        Me.RalderixLabel30 = New RalderixLabel()
        Me.RalderixLabel32 = New RalderixLabel()
        Me.RalderixLabel34 = New RalderixLabel()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.RalderixLabel35 = New RalderixLabel()
        Me.RalderixLabel36 = New RalderixLabel()
        Me.Panel16 = New System.Windows.Forms.Panel()
        Me.Panel17 = New System.Windows.Forms.Panel()
        Me.RalderixLabel29 = New RalderixLabel()
        Me.RalderixLabel41 = New RalderixLabel()
        Me.RalderixLabel37 = New RalderixLabel()
        Me.RalderixLabel38 = New RalderixLabel()
        Me.RalderixLabel39 = New RalderixLabel()
        Me.RalderixLabel40 = New RalderixLabel()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFullReportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveSummaryReportMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullReportToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryReportToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullReportToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryReportToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FullReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FullReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryReportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.FullReportToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SummaryReportToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonClose = New System.Windows.Forms.ToolStripButton()
        Me.RTB = New System.Windows.Forms.RichTextBox()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.RTFB = New System.Windows.Forms.RichTextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.RalderixStatusStrip1 = New RalderixStatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCriticalModalMass = New RalderixLabel()
        Me.lblCriticalFundamentalFrequency = New RalderixLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        CType(Me.PB8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        CType(Me.PBTICK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PBDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel13.SuspendLayout()
        CType(Me.PB26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel14.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.Panel17.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.RalderixStatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.PictureBox1.Location = New System.Drawing.Point(13, 63)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(382, 359)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblCriticalModalMass)
        Me.Panel1.Controls.Add(Me.lblCriticalFundamentalFrequency)
        Me.Panel1.Controls.Add(Me.lblGreen2)
        Me.Panel1.Controls.Add(Me.lblGreen1)
        Me.Panel1.Controls.Add(Me.lblRedBox)
        Me.Panel1.Controls.Add(Me.lblCursorModalMass)
        Me.Panel1.Controls.Add(Me.lblCursorFundamentalFrequency)
        Me.Panel1.Controls.Add(Me.lblResponseFactor)
        Me.Panel1.Controls.Add(Me.lblResponseAcceleration)
        Me.Panel1.Controls.Add(Me.lblCriticalBay)
        Me.Panel1.Location = New System.Drawing.Point(401, 63)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(603, 200)
        Me.Panel1.TabIndex = 1
        '
        'lblGreen2
        '
        Me.lblGreen2.BackColor = System.Drawing.Color.GreenYellow
        Me.lblGreen2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGreen2.Location = New System.Drawing.Point(12, 172)
        Me.lblGreen2.Name = "lblGreen2"
        Me.lblGreen2.Size = New System.Drawing.Size(13, 13)
        Me.lblGreen2.TabIndex = 10
        Me.lblGreen2.Text = " "
        Me.lblGreen2.Visible = False
        '
        'lblGreen1
        '
        Me.lblGreen1.BackColor = System.Drawing.Color.GreenYellow
        Me.lblGreen1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGreen1.Location = New System.Drawing.Point(12, 146)
        Me.lblGreen1.Name = "lblGreen1"
        Me.lblGreen1.Size = New System.Drawing.Size(13, 13)
        Me.lblGreen1.TabIndex = 9
        Me.lblGreen1.Text = " "
        Me.lblGreen1.Visible = False
        '
        'lblRedBox
        '
        Me.lblRedBox.BackColor = System.Drawing.Color.Red
        Me.lblRedBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRedBox.Location = New System.Drawing.Point(12, 13)
        Me.lblRedBox.Name = "lblRedBox"
        Me.lblRedBox.Size = New System.Drawing.Size(13, 13)
        Me.lblRedBox.TabIndex = 8
        Me.lblRedBox.Text = " "
        '
        'lblCursorModalMass
        '
        Me.lblCursorModalMass.AutoSize = True
        Me.lblCursorModalMass.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursorModalMass.Location = New System.Drawing.Point(27, 168)
        Me.lblCursorModalMass.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCursorModalMass.Name = "lblCursorModalMass"
        Me.lblCursorModalMass.Size = New System.Drawing.Size(152, 17)
        Me.lblCursorModalMass.TabIndex = 6
        Me.lblCursorModalMass.Text = "Critical Modal Mass, M:"
        Me.lblCursorModalMass.Visible = False
        '
        'lblCursorFundamentalFrequency
        '
        Me.lblCursorFundamentalFrequency.AutoSize = True
        Me.lblCursorFundamentalFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCursorFundamentalFrequency.Location = New System.Drawing.Point(27, 142)
        Me.lblCursorFundamentalFrequency.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCursorFundamentalFrequency.Name = "lblCursorFundamentalFrequency"
        Me.lblCursorFundamentalFrequency.Size = New System.Drawing.Size(239, 17)
        Me.lblCursorFundamentalFrequency.TabIndex = 5
        Me.lblCursorFundamentalFrequency.Text = "Critical Fundamental  Frequency, f0: "
        Me.lblCursorFundamentalFrequency.Visible = False
        '
        'lblResponseFactor
        '
        Me.lblResponseFactor.AutoSize = True
        Me.lblResponseFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResponseFactor.Location = New System.Drawing.Point(27, 109)
        Me.lblResponseFactor.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblResponseFactor.Name = "lblResponseFactor"
        Me.lblResponseFactor.Size = New System.Drawing.Size(188, 17)
        Me.lblResponseFactor.TabIndex = 4
        Me.lblResponseFactor.Text = "Critical Response Factor, R: "
        '
        'lblResponseAcceleration
        '
        Me.lblResponseAcceleration.AutoSize = True
        Me.lblResponseAcceleration.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResponseAcceleration.Location = New System.Drawing.Point(27, 84)
        Me.lblResponseAcceleration.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblResponseAcceleration.Name = "lblResponseAcceleration"
        Me.lblResponseAcceleration.Size = New System.Drawing.Size(260, 17)
        Me.lblResponseAcceleration.TabIndex = 3
        Me.lblResponseAcceleration.Text = "Critical Response Acceleration, aw,rms: "
        '
        'lblCriticalBay
        '
        Me.lblCriticalBay.AutoSize = True
        Me.lblCriticalBay.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCriticalBay.Location = New System.Drawing.Point(27, 9)
        Me.lblCriticalBay.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCriticalBay.Name = "lblCriticalBay"
        Me.lblCriticalBay.Size = New System.Drawing.Size(82, 17)
        Me.lblCriticalBay.TabIndex = 2
        Me.lblCriticalBay.Text = "Critical Bay "
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.RalderixLabel4)
        Me.Panel2.Controls.Add(Me.RalderixLabel3)
        Me.Panel2.Controls.Add(Me.RalderixLabel2)
        Me.Panel2.Controls.Add(Me.RalderixLabel1)
        Me.Panel2.Location = New System.Drawing.Point(401, 365)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(111, 167)
        Me.Panel2.TabIndex = 7
        '
        'RalderixLabel4
        '
        Me.RalderixLabel4.AutoSize = True
        Me.RalderixLabel4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel4.Location = New System.Drawing.Point(6, 123)
        Me.RalderixLabel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel4.Name = "RalderixLabel4"
        Me.RalderixLabel4.Size = New System.Drawing.Size(79, 17)
        Me.RalderixLabel4.TabIndex = 8
        Me.RalderixLabel4.Text = "Workshops"
        '
        'RalderixLabel3
        '
        Me.RalderixLabel3.AutoSize = True
        Me.RalderixLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel3.Location = New System.Drawing.Point(4, 83)
        Me.RalderixLabel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel3.Name = "RalderixLabel3"
        Me.RalderixLabel3.Size = New System.Drawing.Size(45, 17)
        Me.RalderixLabel3.TabIndex = 7
        Me.RalderixLabel3.Text = "Office"
        '
        'RalderixLabel2
        '
        Me.RalderixLabel2.AutoSize = True
        Me.RalderixLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel2.Location = New System.Drawing.Point(4, 42)
        Me.RalderixLabel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel2.Name = "RalderixLabel2"
        Me.RalderixLabel2.Size = New System.Drawing.Size(78, 17)
        Me.RalderixLabel2.TabIndex = 6
        Me.RalderixLabel2.Text = "Residential"
        '
        'RalderixLabel1
        '
        Me.RalderixLabel1.AutoSize = True
        Me.RalderixLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel1.Location = New System.Drawing.Point(4, 0)
        Me.RalderixLabel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel1.Name = "RalderixLabel1"
        Me.RalderixLabel1.Size = New System.Drawing.Size(91, 17)
        Me.RalderixLabel1.TabIndex = 5
        Me.RalderixLabel1.Text = "Critical Areas"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.RalderixLabel11)
        Me.Panel3.Controls.Add(Me.RalderixLabel12)
        Me.Panel3.Controls.Add(Me.RalderixLabel9)
        Me.Panel3.Controls.Add(Me.RalderixLabel10)
        Me.Panel3.Controls.Add(Me.RalderixLabel7)
        Me.Panel3.Controls.Add(Me.RalderixLabel8)
        Me.Panel3.Controls.Add(Me.RalderixLabel6)
        Me.Panel3.Controls.Add(Me.RalderixLabel5)
        Me.Panel3.Location = New System.Drawing.Point(510, 365)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(55, 167)
        Me.Panel3.TabIndex = 8
        '
        'RalderixLabel11
        '
        Me.RalderixLabel11.AutoSize = True
        Me.RalderixLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel11.Location = New System.Drawing.Point(4, 143)
        Me.RalderixLabel11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel11.Name = "RalderixLabel11"
        Me.RalderixLabel11.Size = New System.Drawing.Size(41, 17)
        Me.RalderixLabel11.TabIndex = 13
        Me.RalderixLabel11.Text = "Night"
        '
        'RalderixLabel12
        '
        Me.RalderixLabel12.AutoSize = True
        Me.RalderixLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel12.Location = New System.Drawing.Point(4, 123)
        Me.RalderixLabel12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel12.Name = "RalderixLabel12"
        Me.RalderixLabel12.Size = New System.Drawing.Size(33, 17)
        Me.RalderixLabel12.TabIndex = 12
        Me.RalderixLabel12.Text = "Day"
        '
        'RalderixLabel9
        '
        Me.RalderixLabel9.AutoSize = True
        Me.RalderixLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel9.Location = New System.Drawing.Point(4, 103)
        Me.RalderixLabel9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel9.Name = "RalderixLabel9"
        Me.RalderixLabel9.Size = New System.Drawing.Size(41, 17)
        Me.RalderixLabel9.TabIndex = 11
        Me.RalderixLabel9.Text = "Night"
        '
        'RalderixLabel10
        '
        Me.RalderixLabel10.AutoSize = True
        Me.RalderixLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel10.Location = New System.Drawing.Point(4, 83)
        Me.RalderixLabel10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel10.Name = "RalderixLabel10"
        Me.RalderixLabel10.Size = New System.Drawing.Size(33, 17)
        Me.RalderixLabel10.TabIndex = 10
        Me.RalderixLabel10.Text = "Day"
        '
        'RalderixLabel7
        '
        Me.RalderixLabel7.AutoSize = True
        Me.RalderixLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel7.Location = New System.Drawing.Point(4, 62)
        Me.RalderixLabel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel7.Name = "RalderixLabel7"
        Me.RalderixLabel7.Size = New System.Drawing.Size(41, 17)
        Me.RalderixLabel7.TabIndex = 9
        Me.RalderixLabel7.Text = "Night"
        '
        'RalderixLabel8
        '
        Me.RalderixLabel8.AutoSize = True
        Me.RalderixLabel8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel8.Location = New System.Drawing.Point(4, 42)
        Me.RalderixLabel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel8.Name = "RalderixLabel8"
        Me.RalderixLabel8.Size = New System.Drawing.Size(33, 17)
        Me.RalderixLabel8.TabIndex = 8
        Me.RalderixLabel8.Text = "Day"
        '
        'RalderixLabel6
        '
        Me.RalderixLabel6.AutoSize = True
        Me.RalderixLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel6.Location = New System.Drawing.Point(4, 20)
        Me.RalderixLabel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel6.Name = "RalderixLabel6"
        Me.RalderixLabel6.Size = New System.Drawing.Size(41, 17)
        Me.RalderixLabel6.TabIndex = 7
        Me.RalderixLabel6.Text = "Night"
        '
        'RalderixLabel5
        '
        Me.RalderixLabel5.AutoSize = True
        Me.RalderixLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel5.Location = New System.Drawing.Point(4, 0)
        Me.RalderixLabel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel5.Name = "RalderixLabel5"
        Me.RalderixLabel5.Size = New System.Drawing.Size(33, 17)
        Me.RalderixLabel5.TabIndex = 6
        Me.RalderixLabel5.Text = "Day"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Location = New System.Drawing.Point(401, 317)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(110, 49)
        Me.Panel4.TabIndex = 9
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Location = New System.Drawing.Point(510, 317)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(55, 49)
        Me.Panel5.TabIndex = 10
        '
        'Panel6
        '
        Me.Panel6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel6.Controls.Add(Me.RalderixLabel14)
        Me.Panel6.Controls.Add(Me.RalderixLabel13)
        Me.Panel6.Location = New System.Drawing.Point(564, 317)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(83, 49)
        Me.Panel6.TabIndex = 11
        '
        'RalderixLabel14
        '
        Me.RalderixLabel14.AutoSize = True
        Me.RalderixLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel14.Location = New System.Drawing.Point(4, 20)
        Me.RalderixLabel14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel14.Name = "RalderixLabel14"
        Me.RalderixLabel14.Size = New System.Drawing.Size(61, 17)
        Me.RalderixLabel14.TabIndex = 7
        Me.RalderixLabel14.Text = "8h Night"
        '
        'RalderixLabel13
        '
        Me.RalderixLabel13.AutoSize = True
        Me.RalderixLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel13.Location = New System.Drawing.Point(0, 0)
        Me.RalderixLabel13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel13.Name = "RalderixLabel13"
        Me.RalderixLabel13.Size = New System.Drawing.Size(61, 17)
        Me.RalderixLabel13.TabIndex = 6
        Me.RalderixLabel13.Text = "16h Day"
        '
        'Panel7
        '
        Me.Panel7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel7.Controls.Add(Me.RalderixLabel15)
        Me.Panel7.Controls.Add(Me.RalderixLabel16)
        Me.Panel7.Controls.Add(Me.RalderixLabel17)
        Me.Panel7.Controls.Add(Me.RalderixLabel18)
        Me.Panel7.Controls.Add(Me.RalderixLabel19)
        Me.Panel7.Controls.Add(Me.RalderixLabel20)
        Me.Panel7.Controls.Add(Me.RalderixLabel21)
        Me.Panel7.Controls.Add(Me.RalderixLabel22)
        Me.Panel7.Location = New System.Drawing.Point(564, 365)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(83, 167)
        Me.Panel7.TabIndex = 14
        '
        'RalderixLabel15
        '
        Me.RalderixLabel15.AutoSize = True
        Me.RalderixLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel15.Location = New System.Drawing.Point(30, 143)
        Me.RalderixLabel15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel15.Name = "RalderixLabel15"
        Me.RalderixLabel15.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel15.TabIndex = 13
        Me.RalderixLabel15.Text = "8"
        '
        'RalderixLabel16
        '
        Me.RalderixLabel16.AutoSize = True
        Me.RalderixLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel16.Location = New System.Drawing.Point(30, 123)
        Me.RalderixLabel16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel16.Name = "RalderixLabel16"
        Me.RalderixLabel16.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel16.TabIndex = 12
        Me.RalderixLabel16.Text = "8"
        '
        'RalderixLabel17
        '
        Me.RalderixLabel17.AutoSize = True
        Me.RalderixLabel17.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel17.Location = New System.Drawing.Point(30, 103)
        Me.RalderixLabel17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel17.Name = "RalderixLabel17"
        Me.RalderixLabel17.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel17.TabIndex = 11
        Me.RalderixLabel17.Text = "4"
        '
        'RalderixLabel18
        '
        Me.RalderixLabel18.AutoSize = True
        Me.RalderixLabel18.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel18.Location = New System.Drawing.Point(30, 83)
        Me.RalderixLabel18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel18.Name = "RalderixLabel18"
        Me.RalderixLabel18.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel18.TabIndex = 10
        Me.RalderixLabel18.Text = "4"
        '
        'RalderixLabel19
        '
        Me.RalderixLabel19.AutoSize = True
        Me.RalderixLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel19.Location = New System.Drawing.Point(22, 62)
        Me.RalderixLabel19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel19.Name = "RalderixLabel19"
        Me.RalderixLabel19.Size = New System.Drawing.Size(28, 17)
        Me.RalderixLabel19.TabIndex = 9
        Me.RalderixLabel19.Text = "1.4"
        Me.RalderixLabel19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RalderixLabel20
        '
        Me.RalderixLabel20.AutoSize = True
        Me.RalderixLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel20.Location = New System.Drawing.Point(30, 42)
        Me.RalderixLabel20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel20.Name = "RalderixLabel20"
        Me.RalderixLabel20.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel20.TabIndex = 8
        Me.RalderixLabel20.Text = "2"
        '
        'RalderixLabel21
        '
        Me.RalderixLabel21.AutoSize = True
        Me.RalderixLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel21.Location = New System.Drawing.Point(30, 20)
        Me.RalderixLabel21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel21.Name = "RalderixLabel21"
        Me.RalderixLabel21.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel21.TabIndex = 7
        Me.RalderixLabel21.Text = "1"
        '
        'RalderixLabel22
        '
        Me.RalderixLabel22.AutoSize = True
        Me.RalderixLabel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel22.Location = New System.Drawing.Point(30, 0)
        Me.RalderixLabel22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel22.Name = "RalderixLabel22"
        Me.RalderixLabel22.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel22.TabIndex = 6
        Me.RalderixLabel22.Text = "1"
        '
        'Panel8
        '
        Me.Panel8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel8.Controls.Add(Me.PB8)
        Me.Panel8.Controls.Add(Me.PB7)
        Me.Panel8.Controls.Add(Me.PB6)
        Me.Panel8.Controls.Add(Me.PB5)
        Me.Panel8.Controls.Add(Me.PB4)
        Me.Panel8.Controls.Add(Me.PB3)
        Me.Panel8.Controls.Add(Me.PB2)
        Me.Panel8.Controls.Add(Me.PB1)
        Me.Panel8.Location = New System.Drawing.Point(646, 365)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(55, 167)
        Me.Panel8.TabIndex = 15
        '
        'PB8
        '
        Me.PB8.Location = New System.Drawing.Point(17, 143)
        Me.PB8.Name = "PB8"
        Me.PB8.Size = New System.Drawing.Size(18, 20)
        Me.PB8.TabIndex = 7
        Me.PB8.TabStop = False
        '
        'PB7
        '
        Me.PB7.Location = New System.Drawing.Point(17, 123)
        Me.PB7.Name = "PB7"
        Me.PB7.Size = New System.Drawing.Size(18, 20)
        Me.PB7.TabIndex = 6
        Me.PB7.TabStop = False
        '
        'PB6
        '
        Me.PB6.Location = New System.Drawing.Point(17, 103)
        Me.PB6.Name = "PB6"
        Me.PB6.Size = New System.Drawing.Size(18, 20)
        Me.PB6.TabIndex = 5
        Me.PB6.TabStop = False
        '
        'PB5
        '
        Me.PB5.Location = New System.Drawing.Point(17, 83)
        Me.PB5.Name = "PB5"
        Me.PB5.Size = New System.Drawing.Size(18, 20)
        Me.PB5.TabIndex = 4
        Me.PB5.TabStop = False
        '
        'PB4
        '
        Me.PB4.Location = New System.Drawing.Point(17, 62)
        Me.PB4.Name = "PB4"
        Me.PB4.Size = New System.Drawing.Size(18, 20)
        Me.PB4.TabIndex = 3
        Me.PB4.TabStop = False
        '
        'PB3
        '
        Me.PB3.Location = New System.Drawing.Point(17, 42)
        Me.PB3.Name = "PB3"
        Me.PB3.Size = New System.Drawing.Size(18, 20)
        Me.PB3.TabIndex = 2
        Me.PB3.TabStop = False
        '
        'PB2
        '
        Me.PB2.Location = New System.Drawing.Point(17, 20)
        Me.PB2.Name = "PB2"
        Me.PB2.Size = New System.Drawing.Size(18, 20)
        Me.PB2.TabIndex = 1
        Me.PB2.TabStop = False
        '
        'PB1
        '
        Me.PB1.InitialImage = Nothing
        Me.PB1.Location = New System.Drawing.Point(17, 0)
        Me.PB1.Name = "PB1"
        Me.PB1.Size = New System.Drawing.Size(18, 20)
        Me.PB1.TabIndex = 0
        Me.PB1.TabStop = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tick.gif")
        Me.ImageList1.Images.SetKeyName(1, "Delete.gif")
        '
        'Panel9
        '
        Me.Panel9.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel9.Controls.Add(Me.RalderixLabel23)
        Me.Panel9.Location = New System.Drawing.Point(646, 317)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(55, 49)
        Me.Panel9.TabIndex = 16
        '
        'RalderixLabel23
        '
        Me.RalderixLabel23.AutoSize = True
        Me.RalderixLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel23.Location = New System.Drawing.Point(8, 13)
        Me.RalderixLabel23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel23.Name = "RalderixLabel23"
        Me.RalderixLabel23.Size = New System.Drawing.Size(38, 17)
        Me.RalderixLabel23.TabIndex = 7
        Me.RalderixLabel23.Text = ">R ?"
        '
        'Panel10
        '
        Me.Panel10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel10.Controls.Add(Me.RalderixLabel24)
        Me.Panel10.Location = New System.Drawing.Point(401, 269)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(300, 49)
        Me.Panel10.TabIndex = 17
        '
        'RalderixLabel24
        '
        Me.RalderixLabel24.AutoSize = True
        Me.RalderixLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel24.Location = New System.Drawing.Point(54, 15)
        Me.RalderixLabel24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel24.Name = "RalderixLabel24"
        Me.RalderixLabel24.Size = New System.Drawing.Size(179, 17)
        Me.RalderixLabel24.TabIndex = 6
        Me.RalderixLabel24.Text = "BS6472 Multiplying Factors"
        '
        'PBTICK
        '
        Me.PBTICK.Image = CType(resources.GetObject("PBTICK.Image"), System.Drawing.Image)
        Me.PBTICK.InitialImage = Nothing
        Me.PBTICK.Location = New System.Drawing.Point(974, 689)
        Me.PBTICK.Name = "PBTICK"
        Me.PBTICK.Size = New System.Drawing.Size(18, 20)
        Me.PBTICK.TabIndex = 18
        Me.PBTICK.TabStop = False
        Me.PBTICK.Visible = False
        '
        'PBDelete
        '
        Me.PBDelete.Image = CType(resources.GetObject("PBDelete.Image"), System.Drawing.Image)
        Me.PBDelete.InitialImage = Nothing
        Me.PBDelete.Location = New System.Drawing.Point(998, 689)
        Me.PBDelete.Name = "PBDelete"
        Me.PBDelete.Size = New System.Drawing.Size(18, 20)
        Me.PBDelete.TabIndex = 19
        Me.PBDelete.TabStop = False
        Me.PBDelete.Visible = False
        '
        'Panel11
        '
        Me.Panel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.RalderixLabel25)
        Me.Panel11.Location = New System.Drawing.Point(704, 269)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(300, 49)
        Me.Panel11.TabIndex = 26
        '
        'RalderixLabel25
        '
        Me.RalderixLabel25.AutoSize = True
        Me.RalderixLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel25.Location = New System.Drawing.Point(6, 15)
        Me.RalderixLabel25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel25.Name = "RalderixLabel25"
        Me.RalderixLabel25.Size = New System.Drawing.Size(249, 17)
        Me.RalderixLabel25.TabIndex = 6
        Me.RalderixLabel25.Text = "LORVARA Recommended Multiplying Factors"
        '
        'Panel12
        '
        Me.Panel12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.RalderixLabel26)
        Me.Panel12.Location = New System.Drawing.Point(949, 317)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(55, 49)
        Me.Panel12.TabIndex = 25
        '
        'RalderixLabel26
        '
        Me.RalderixLabel26.AutoSize = True
        Me.RalderixLabel26.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel26.Location = New System.Drawing.Point(8, 13)
        Me.RalderixLabel26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel26.Name = "RalderixLabel26"
        Me.RalderixLabel26.Size = New System.Drawing.Size(38, 17)
        Me.RalderixLabel26.TabIndex = 7
        Me.RalderixLabel26.Text = ">R ?"
        '
        'Panel13
        '
        Me.Panel13.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel13.Controls.Add(Me.PB26)
        Me.Panel13.Controls.Add(Me.PB25)
        Me.Panel13.Controls.Add(Me.PB24)
        Me.Panel13.Controls.Add(Me.PB23)
        Me.Panel13.Controls.Add(Me.PB22)
        Me.Panel13.Controls.Add(Me.PB21)
        Me.Panel13.Location = New System.Drawing.Point(949, 365)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(55, 167)
        Me.Panel13.TabIndex = 24
        '
        'PB26
        '
        Me.PB26.Location = New System.Drawing.Point(17, 138)
        Me.PB26.Name = "PB26"
        Me.PB26.Size = New System.Drawing.Size(18, 20)
        Me.PB26.TabIndex = 5
        Me.PB26.TabStop = False
        '
        'PB25
        '
        Me.PB25.Location = New System.Drawing.Point(17, 111)
        Me.PB25.Name = "PB25"
        Me.PB25.Size = New System.Drawing.Size(18, 20)
        Me.PB25.TabIndex = 4
        Me.PB25.TabStop = False
        '
        'PB24
        '
        Me.PB24.Location = New System.Drawing.Point(17, 84)
        Me.PB24.Name = "PB24"
        Me.PB24.Size = New System.Drawing.Size(18, 20)
        Me.PB24.TabIndex = 3
        Me.PB24.TabStop = False
        '
        'PB23
        '
        Me.PB23.Location = New System.Drawing.Point(17, 57)
        Me.PB23.Name = "PB23"
        Me.PB23.Size = New System.Drawing.Size(18, 20)
        Me.PB23.TabIndex = 2
        Me.PB23.TabStop = False
        '
        'PB22
        '
        Me.PB22.Location = New System.Drawing.Point(17, 30)
        Me.PB22.Name = "PB22"
        Me.PB22.Size = New System.Drawing.Size(18, 20)
        Me.PB22.TabIndex = 1
        Me.PB22.TabStop = False
        '
        'PB21
        '
        Me.PB21.InitialImage = Nothing
        Me.PB21.Location = New System.Drawing.Point(17, 3)
        Me.PB21.Name = "PB21"
        Me.PB21.Size = New System.Drawing.Size(18, 20)
        Me.PB21.TabIndex = 0
        Me.PB21.TabStop = False
        '
        'Panel14
        '
        Me.Panel14.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel14.Controls.Add(Me.RalderixLabel31)
        Me.Panel14.Controls.Add(Me.RalderixLabel27)
        Me.Panel14.Controls.Add(Me.RalderixLabel28)
        Me.Panel14.Controls.Add(Me.RalderixLabel30)
        Me.Panel14.Controls.Add(Me.RalderixLabel32)
        Me.Panel14.Controls.Add(Me.RalderixLabel34)
        Me.Panel14.Location = New System.Drawing.Point(858, 365)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(92, 167)
        Me.Panel14.TabIndex = 23
        '
        'RalderixLabel31
        '
        Me.RalderixLabel31.AutoSize = True
        Me.RalderixLabel31.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel31.Location = New System.Drawing.Point(35, 138)
        Me.RalderixLabel31.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel31.Name = "RalderixLabel31"
        Me.RalderixLabel31.Size = New System.Drawing.Size(24, 17)
        Me.RalderixLabel31.TabIndex = 14
        Me.RalderixLabel31.Text = "65"
        '
        'RalderixLabel27
        '
        Me.RalderixLabel27.AutoSize = True
        Me.RalderixLabel27.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel27.Location = New System.Drawing.Point(35, 111)
        Me.RalderixLabel27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel27.Name = "RalderixLabel27"
        Me.RalderixLabel27.Size = New System.Drawing.Size(24, 17)
        Me.RalderixLabel27.TabIndex = 13
        Me.RalderixLabel27.Text = "24"
        '
        'RalderixLabel28
        '
        Me.RalderixLabel28.AutoSize = True
        Me.RalderixLabel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel28.Location = New System.Drawing.Point(35, 84)
        Me.RalderixLabel28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel28.Name = "RalderixLabel28"
        Me.RalderixLabel28.Size = New System.Drawing.Size(24, 17)
        Me.RalderixLabel28.TabIndex = 12
        Me.RalderixLabel28.Text = "32"
        '
        'RalderixLabel30
        '
        Me.RalderixLabel30.AutoSize = True
        Me.RalderixLabel30.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel30.Location = New System.Drawing.Point(35, 57)
        Me.RalderixLabel30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel30.Name = "RalderixLabel30"
        Me.RalderixLabel30.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel30.TabIndex = 10
        Me.RalderixLabel30.Text = "4"
        '
        'RalderixLabel32
        '
        Me.RalderixLabel32.AutoSize = True
        Me.RalderixLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel32.Location = New System.Drawing.Point(35, 30)
        Me.RalderixLabel32.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel32.Name = "RalderixLabel32"
        Me.RalderixLabel32.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel32.TabIndex = 8
        Me.RalderixLabel32.Text = "4"
        '
        'RalderixLabel34
        '
        Me.RalderixLabel34.AutoSize = True
        Me.RalderixLabel34.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel34.Location = New System.Drawing.Point(35, 3)
        Me.RalderixLabel34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel34.Name = "RalderixLabel34"
        Me.RalderixLabel34.Size = New System.Drawing.Size(16, 17)
        Me.RalderixLabel34.TabIndex = 6
        Me.RalderixLabel34.Text = "8"
        '
        'Panel15
        '
        Me.Panel15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel15.Controls.Add(Me.RalderixLabel35)
        Me.Panel15.Controls.Add(Me.RalderixLabel36)
        Me.Panel15.Location = New System.Drawing.Point(858, 317)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(92, 49)
        Me.Panel15.TabIndex = 22
        '
        'RalderixLabel35
        '
        Me.RalderixLabel35.AutoSize = True
        Me.RalderixLabel35.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel35.Location = New System.Drawing.Point(9, 20)
        Me.RalderixLabel35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel35.Name = "RalderixLabel35"
        Me.RalderixLabel35.Size = New System.Drawing.Size(64, 17)
        Me.RalderixLabel35.TabIndex = 7
        Me.RalderixLabel35.Text = "Vibration"
        '
        'RalderixLabel36
        '
        Me.RalderixLabel36.AutoSize = True
        Me.RalderixLabel36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel36.Location = New System.Drawing.Point(0, 0)
        Me.RalderixLabel36.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel36.Name = "RalderixLabel36"
        Me.RalderixLabel36.Size = New System.Drawing.Size(79, 17)
        Me.RalderixLabel36.TabIndex = 6
        Me.RalderixLabel36.Text = "Continuous"
        '
        'Panel16
        '
        Me.Panel16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel16.Location = New System.Drawing.Point(704, 317)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(157, 49)
        Me.Panel16.TabIndex = 21
        '
        'Panel17
        '
        Me.Panel17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel17.Controls.Add(Me.RalderixLabel29)
        Me.Panel17.Controls.Add(Me.RalderixLabel41)
        Me.Panel17.Controls.Add(Me.RalderixLabel37)
        Me.Panel17.Controls.Add(Me.RalderixLabel38)
        Me.Panel17.Controls.Add(Me.RalderixLabel39)
        Me.Panel17.Controls.Add(Me.RalderixLabel40)
        Me.Panel17.Location = New System.Drawing.Point(704, 365)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(157, 167)
        Me.Panel17.TabIndex = 20
        '
        'RalderixLabel29
        '
        Me.RalderixLabel29.AutoSize = True
        Me.RalderixLabel29.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel29.Location = New System.Drawing.Point(6, 138)
        Me.RalderixLabel29.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel29.Name = "RalderixLabel29"
        Me.RalderixLabel29.Size = New System.Drawing.Size(72, 17)
        Me.RalderixLabel29.TabIndex = 10
        Me.RalderixLabel29.Text = "Car Park *"
        '
        'RalderixLabel41
        '
        Me.RalderixLabel41.AutoSize = True
        Me.RalderixLabel41.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel41.Location = New System.Drawing.Point(6, 111)
        Me.RalderixLabel41.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel41.Name = "RalderixLabel41"
        Me.RalderixLabel41.Size = New System.Drawing.Size(126, 17)
        Me.RalderixLabel41.TabIndex = 9
        Me.RalderixLabel41.Text = "Stairs - Heavy Use"
        '
        'RalderixLabel37
        '
        Me.RalderixLabel37.AutoSize = True
        Me.RalderixLabel37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel37.Location = New System.Drawing.Point(6, 84)
        Me.RalderixLabel37.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel37.Name = "RalderixLabel37"
        Me.RalderixLabel37.Size = New System.Drawing.Size(117, 17)
        Me.RalderixLabel37.TabIndex = 8
        Me.RalderixLabel37.Text = "Stairs - Light Use"
        '
        'RalderixLabel38
        '
        Me.RalderixLabel38.AutoSize = True
        Me.RalderixLabel38.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel38.Location = New System.Drawing.Point(6, 57)
        Me.RalderixLabel38.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel38.Name = "RalderixLabel38"
        Me.RalderixLabel38.Size = New System.Drawing.Size(92, 17)
        Me.RalderixLabel38.TabIndex = 7
        Me.RalderixLabel38.Text = "Dealing Floor"
        '
        'RalderixLabel39
        '
        Me.RalderixLabel39.AutoSize = True
        Me.RalderixLabel39.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel39.Location = New System.Drawing.Point(6, 30)
        Me.RalderixLabel39.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel39.Name = "RalderixLabel39"
        Me.RalderixLabel39.Size = New System.Drawing.Size(88, 17)
        Me.RalderixLabel39.TabIndex = 6
        Me.RalderixLabel39.Text = "Shoping Hall"
        '
        'RalderixLabel40
        '
        Me.RalderixLabel40.AutoSize = True
        Me.RalderixLabel40.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RalderixLabel40.Location = New System.Drawing.Point(6, 3)
        Me.RalderixLabel40.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.RalderixLabel40.Name = "RalderixLabel40"
        Me.RalderixLabel40.Size = New System.Drawing.Size(45, 17)
        Me.RalderixLabel40.TabIndex = 5
        Me.RalderixLabel40.Text = "Office"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.MenuStrip1.TabIndex = 27
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveReportToolStripMenuItem, Me.ToolStripSeparator2, Me.PrintToolStripMenuItem, Me.PrintPreviewToolStripMenuItem, Me.ToolStripSeparator3, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'SaveReportToolStripMenuItem
        '
        Me.SaveReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveFullReportMenuItem, Me.SaveSummaryReportMenuItem})
        Me.SaveReportToolStripMenuItem.Image = CType(resources.GetObject("SaveReportToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveReportToolStripMenuItem.Name = "SaveReportToolStripMenuItem"
        Me.SaveReportToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveReportToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.SaveReportToolStripMenuItem.Text = "&Save"
        '
        'SaveFullReportMenuItem
        '
        Me.SaveFullReportMenuItem.Name = "SaveFullReportMenuItem"
        Me.SaveFullReportMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SaveFullReportMenuItem.Text = "&Full Report"
        '
        'SaveSummaryReportMenuItem
        '
        Me.SaveSummaryReportMenuItem.Name = "SaveSummaryReportMenuItem"
        Me.SaveSummaryReportMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SaveSummaryReportMenuItem.Text = "&Summary Report"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(145, 6)
        '
        'PrintToolStripMenuItem
        '
        Me.PrintToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullReportToolStripMenuItem3, Me.SummaryReportToolStripMenuItem3})
        Me.PrintToolStripMenuItem.Image = CType(resources.GetObject("PrintToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintToolStripMenuItem.Name = "PrintToolStripMenuItem"
        Me.PrintToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.PrintToolStripMenuItem.Text = "&Print"
        '
        'FullReportToolStripMenuItem3
        '
        Me.FullReportToolStripMenuItem3.Name = "FullReportToolStripMenuItem3"
        Me.FullReportToolStripMenuItem3.Size = New System.Drawing.Size(165, 22)
        Me.FullReportToolStripMenuItem3.Text = "&Full Report"
        '
        'SummaryReportToolStripMenuItem3
        '
        Me.SummaryReportToolStripMenuItem3.Name = "SummaryReportToolStripMenuItem3"
        Me.SummaryReportToolStripMenuItem3.Size = New System.Drawing.Size(165, 22)
        Me.SummaryReportToolStripMenuItem3.Text = "&Summary Report"
        '
        'PrintPreviewToolStripMenuItem
        '
        Me.PrintPreviewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullReportToolStripMenuItem4, Me.SummaryReportToolStripMenuItem4})
        Me.PrintPreviewToolStripMenuItem.Image = CType(resources.GetObject("PrintPreviewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintPreviewToolStripMenuItem.Name = "PrintPreviewToolStripMenuItem"
        Me.PrintPreviewToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.PrintPreviewToolStripMenuItem.Text = "Print Pre&view"
        '
        'FullReportToolStripMenuItem4
        '
        Me.FullReportToolStripMenuItem4.Name = "FullReportToolStripMenuItem4"
        Me.FullReportToolStripMenuItem4.Size = New System.Drawing.Size(165, 22)
        Me.FullReportToolStripMenuItem4.Text = "&Full Report"
        '
        'SummaryReportToolStripMenuItem4
        '
        Me.SummaryReportToolStripMenuItem4.Name = "SummaryReportToolStripMenuItem4"
        Me.SummaryReportToolStripMenuItem4.Size = New System.Drawing.Size(165, 22)
        Me.SummaryReportToolStripMenuItem4.Text = "&Summary Report"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(145, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ExitToolStripMenuItem.Text = "&Close"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.ToolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.ContentsToolStripMenuItem.Text = "Contents"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(126, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(129, 22)
        Me.AboutToolStripMenuItem.Text = "&About"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton3, Me.ToolStripDropDownButton1, Me.ToolStripSeparator6, Me.ToolStripDropDownButton2, Me.ToolStripSeparator1, Me.HelpToolStripButton, Me.ToolStripSeparator4, Me.ToolStripButtonClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1016, 36)
        Me.ToolStrip1.TabIndex = 28
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripDropDownButton3
        '
        Me.ToolStripDropDownButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullReportToolStripMenuItem, Me.SummaryReportToolStripMenuItem})
        Me.ToolStripDropDownButton3.Image = CType(resources.GetObject("ToolStripDropDownButton3.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton3.Name = "ToolStripDropDownButton3"
        Me.ToolStripDropDownButton3.Size = New System.Drawing.Size(42, 33)
        Me.ToolStripDropDownButton3.Text = "Print"
        Me.ToolStripDropDownButton3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FullReportToolStripMenuItem
        '
        Me.FullReportToolStripMenuItem.Name = "FullReportToolStripMenuItem"
        Me.FullReportToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.FullReportToolStripMenuItem.Text = "Full Report"
        '
        'SummaryReportToolStripMenuItem
        '
        Me.SummaryReportToolStripMenuItem.Name = "SummaryReportToolStripMenuItem"
        Me.SummaryReportToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SummaryReportToolStripMenuItem.Text = "Summary Report"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullReportToolStripMenuItem1, Me.SummaryReportToolStripMenuItem1})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(83, 33)
        Me.ToolStripDropDownButton1.Text = "Print Preview"
        Me.ToolStripDropDownButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FullReportToolStripMenuItem1
        '
        Me.FullReportToolStripMenuItem1.Name = "FullReportToolStripMenuItem1"
        Me.FullReportToolStripMenuItem1.Size = New System.Drawing.Size(165, 22)
        Me.FullReportToolStripMenuItem1.Text = "Full Report"
        '
        'SummaryReportToolStripMenuItem1
        '
        Me.SummaryReportToolStripMenuItem1.Name = "SummaryReportToolStripMenuItem1"
        Me.SummaryReportToolStripMenuItem1.Size = New System.Drawing.Size(165, 22)
        Me.SummaryReportToolStripMenuItem1.Text = "Summary Report"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 36)
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FullReportToolStripMenuItem2, Me.SummaryReportToolStripMenuItem2})
        Me.ToolStripDropDownButton2.Image = CType(resources.GetObject("ToolStripDropDownButton2.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Size = New System.Drawing.Size(44, 33)
        Me.ToolStripDropDownButton2.Text = "Save"
        Me.ToolStripDropDownButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FullReportToolStripMenuItem2
        '
        Me.FullReportToolStripMenuItem2.Name = "FullReportToolStripMenuItem2"
        Me.FullReportToolStripMenuItem2.Size = New System.Drawing.Size(165, 22)
        Me.FullReportToolStripMenuItem2.Text = "Full Report"
        '
        'SummaryReportToolStripMenuItem2
        '
        Me.SummaryReportToolStripMenuItem2.Name = "SummaryReportToolStripMenuItem2"
        Me.SummaryReportToolStripMenuItem2.Size = New System.Drawing.Size(165, 22)
        Me.SummaryReportToolStripMenuItem2.Text = "Summary Report"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 36)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(32, 33)
        Me.HelpToolStripButton.Text = "He&lp"
        Me.HelpToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 36)
        '
        'ToolStripButtonClose
        '
        Me.ToolStripButtonClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonClose.Image = CType(resources.GetObject("ToolStripButtonClose.Image"), System.Drawing.Image)
        Me.ToolStripButtonClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonClose.Name = "ToolStripButtonClose"
        Me.ToolStripButtonClose.Size = New System.Drawing.Size(37, 33)
        Me.ToolStripButtonClose.Text = "Close"
        '
        'RTB
        '
        Me.RTB.Location = New System.Drawing.Point(13, 455)
        Me.RTB.Name = "RTB"
        Me.RTB.Size = New System.Drawing.Size(100, 28)
        Me.RTB.TabIndex = 29
        Me.RTB.Text = ""
        Me.RTB.Visible = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(396, 296)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.ShowIcon = False
        Me.PrintPreviewDialog1.UseAntiAlias = True
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDocument1
        '
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "rtf"
        Me.SaveFileDialog1.Filter = "Rtf files (*.rtf)|*.rtf"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(712, 532)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "* (See"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(759, 532)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(27, 13)
        Me.LinkLabel1.TabIndex = 31
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "help"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(795, 532)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "for requirements)"
        '
        'RTFB
        '
        Me.RTFB.Location = New System.Drawing.Point(163, 455)
        Me.RTFB.Name = "RTFB"
        Me.RTFB.Size = New System.Drawing.Size(92, 20)
        Me.RTFB.TabIndex = 33
        Me.RTFB.Text = ""
        Me.RTFB.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'RalderixStatusStrip1
        '
        Me.RalderixStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.RalderixStatusStrip1.Location = New System.Drawing.Point(0, 554)
        Me.RalderixStatusStrip1.Name = "RalderixStatusStrip1"
        Me.RalderixStatusStrip1.Size = New System.Drawing.Size(1016, 24)
        Me.RalderixStatusStrip1.TabIndex = 34
        Me.RalderixStatusStrip1.Text = "RalderixStatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Tahoma", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(286, 19)
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Font = New System.Drawing.Font("Tahoma", 7.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(715, 19)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCriticalModalMass
        '
        Me.lblCriticalModalMass.AutoSize = True
        Me.lblCriticalModalMass.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCriticalModalMass.Location = New System.Drawing.Point(27, 59)
        Me.lblCriticalModalMass.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCriticalModalMass.Name = "lblCriticalModalMass"
        Me.lblCriticalModalMass.Size = New System.Drawing.Size(152, 17)
        Me.lblCriticalModalMass.TabIndex = 12
        Me.lblCriticalModalMass.Text = "Critical Modal Mass, M:"
        '
        'lblCriticalFundamentalFrequency
        '
        Me.lblCriticalFundamentalFrequency.AutoSize = True
        Me.lblCriticalFundamentalFrequency.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCriticalFundamentalFrequency.Location = New System.Drawing.Point(27, 34)
        Me.lblCriticalFundamentalFrequency.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCriticalFundamentalFrequency.Name = "lblCriticalFundamentalFrequency"
        Me.lblCriticalFundamentalFrequency.Size = New System.Drawing.Size(239, 17)
        Me.lblCriticalFundamentalFrequency.TabIndex = 11
        Me.lblCriticalFundamentalFrequency.Text = "Critical Fundamental  Frequency, f0: "
        '
        'Form_Outputs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 578)
        Me.Controls.Add(Me.RalderixStatusStrip1)
        Me.Controls.Add(Me.RTFB)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RTB)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel11)
        Me.Controls.Add(Me.Panel12)
        Me.Controls.Add(Me.Panel13)
        Me.Controls.Add(Me.Panel14)
        Me.Controls.Add(Me.Panel15)
        Me.Controls.Add(Me.Panel16)
        Me.Controls.Add(Me.Panel17)
        Me.Controls.Add(Me.PBDelete)
        Me.Controls.Add(Me.PBTICK)
        Me.Controls.Add(Me.Panel10)
        Me.Controls.Add(Me.Panel9)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MinimumSize = New System.Drawing.Size(1022, 612)
        Me.Name = "Form_Outputs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Dalrezo Cell-Vibe - Output Form"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        CType(Me.PB8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.Panel10.PerformLayout()
        CType(Me.PBTICK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PBDelete, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel13.ResumeLayout(False)
        CType(Me.PB26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel14.ResumeLayout(False)
        Me.Panel14.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.Panel17.ResumeLayout(False)
        Me.Panel17.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.RalderixStatusStrip1.ResumeLayout(False)
        Me.RalderixStatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblResponseAcceleration As RalderixLabel
    Friend WithEvents lblCriticalBay As RalderixLabel
    Friend WithEvents lblCursorModalMass As RalderixLabel
    Friend WithEvents lblCursorFundamentalFrequency As RalderixLabel
    Friend WithEvents lblResponseFactor As RalderixLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel4 As RalderixLabel
    Friend WithEvents RalderixLabel3 As RalderixLabel
    Friend WithEvents RalderixLabel2 As RalderixLabel
    Friend WithEvents RalderixLabel1 As RalderixLabel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel5 As RalderixLabel
    Friend WithEvents RalderixLabel11 As RalderixLabel
    Friend WithEvents RalderixLabel12 As RalderixLabel
    Friend WithEvents RalderixLabel9 As RalderixLabel
    Friend WithEvents RalderixLabel10 As RalderixLabel
    Friend WithEvents RalderixLabel7 As RalderixLabel
    Friend WithEvents RalderixLabel8 As RalderixLabel
    Friend WithEvents RalderixLabel6 As RalderixLabel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel14 As RalderixLabel
    Friend WithEvents RalderixLabel13 As RalderixLabel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel15 As RalderixLabel
    Friend WithEvents RalderixLabel16 As RalderixLabel
    Friend WithEvents RalderixLabel17 As RalderixLabel
    Friend WithEvents RalderixLabel18 As RalderixLabel
    Friend WithEvents RalderixLabel19 As RalderixLabel
    Friend WithEvents RalderixLabel20 As RalderixLabel
    Friend WithEvents RalderixLabel21 As RalderixLabel
    Friend WithEvents RalderixLabel22 As RalderixLabel
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PB2 As System.Windows.Forms.PictureBox
    Friend WithEvents PB1 As System.Windows.Forms.PictureBox
    Friend WithEvents PB3 As System.Windows.Forms.PictureBox
    Friend WithEvents PB5 As System.Windows.Forms.PictureBox
    Friend WithEvents PB4 As System.Windows.Forms.PictureBox
    Friend WithEvents PB8 As System.Windows.Forms.PictureBox
    Friend WithEvents PB7 As System.Windows.Forms.PictureBox
    Friend WithEvents PB6 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel23 As RalderixLabel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel24 As RalderixLabel
    Friend WithEvents PBTICK As System.Windows.Forms.PictureBox
    Friend WithEvents PBDelete As System.Windows.Forms.PictureBox
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel25 As RalderixLabel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel26 As RalderixLabel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents PB25 As System.Windows.Forms.PictureBox
    Friend WithEvents PB24 As System.Windows.Forms.PictureBox
    Friend WithEvents PB23 As System.Windows.Forms.PictureBox
    Friend WithEvents PB22 As System.Windows.Forms.PictureBox
    Friend WithEvents PB21 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel27 As RalderixLabel
    Friend WithEvents RalderixLabel28 As RalderixLabel
    Friend WithEvents RalderixLabel30 As RalderixLabel
    Friend WithEvents RalderixLabel32 As RalderixLabel
    Friend WithEvents RalderixLabel34 As RalderixLabel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel35 As RalderixLabel
    Friend WithEvents RalderixLabel36 As RalderixLabel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents RalderixLabel37 As RalderixLabel
    Friend WithEvents RalderixLabel38 As RalderixLabel
    Friend WithEvents RalderixLabel39 As RalderixLabel
    Friend WithEvents RalderixLabel40 As RalderixLabel
    Friend WithEvents RalderixLabel41 As RalderixLabel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RTB As System.Windows.Forms.RichTextBox
    Friend WithEvents SaveReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FullReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FullReportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryReportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents SaveFullReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveSummaryReportMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullReportToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryReportToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FullReportToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryReportToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents FullReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButtonClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblRedBox As System.Windows.Forms.Label
    Friend WithEvents lblGreen2 As System.Windows.Forms.Label
    Friend WithEvents lblGreen1 As System.Windows.Forms.Label
    Friend WithEvents PB26 As System.Windows.Forms.PictureBox
    Friend WithEvents RalderixLabel31 As RalderixLabel
    Friend WithEvents RalderixLabel29 As RalderixLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RTFB As System.Windows.Forms.RichTextBox
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents RalderixStatusStrip1 As RalderixStatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCriticalModalMass As RalderixLabel
    Friend WithEvents lblCriticalFundamentalFrequency As RalderixLabel
End Class
